' Stand-in for the Autodesk Inventor API (namespace Inventor): bodies with their stored extents, and the
' transient geometry objects (points, vectors, boxes). A body is an element of the part's XML with its
' range box in cm; the smallest oriented box may be stored too, else it is the range box:
'   <SurfaceBodies><SurfaceBody Name="Volumenkörper1" MinX="0" MinY="0" MinZ="0" MaxX="10" MaxY="5" MaxZ="2">
'     <OrientedMinimumRangeBox DirectionOne="10 0 0" DirectionTwo="0 5 0" DirectionThree="0 0 2"/>
'   </SurfaceBody></SurfaceBodies>
Imports System.Globalization

Namespace Inventor

    Public Class SurfaceBody
        Inherits XmlObject

        Public Property Name As String
            Get
                Return GetValue("Name")
            End Get
            Set(value As String)
                SetValue("Name", value)
            End Set
        End Property

        ''' <summary>The axis-aligned box around the body.</summary>
        Public ReadOnly Property RangeBox As Box
            Get
                Return New Box With {
                    .MinPoint = New Point(GetDouble("MinX"), GetDouble("MinY"), GetDouble("MinZ")),
                    .MaxPoint = New Point(GetDouble("MaxX"), GetDouble("MaxY"), GetDouble("MaxZ"))}
            End Get
        End Property

        ''' <summary>The smallest box around the body in any orientation: stored, else the range box.</summary>
        Public ReadOnly Property OrientedMinimumRangeBox As OrientedBox
            Get
                Dim el = Node.Element("OrientedMinimumRangeBox")
                Dim r = RangeBox
                If el Is Nothing Then
                    Return New OrientedBox With {
                        .CornerPoint = r.MinPoint,
                        .DirectionOne = New Vector(r.MaxPoint.X - r.MinPoint.X, 0, 0),
                        .DirectionTwo = New Vector(0, r.MaxPoint.Y - r.MinPoint.Y, 0),
                        .DirectionThree = New Vector(0, 0, r.MaxPoint.Z - r.MinPoint.Z)}
                End If
                Return New OrientedBox With {
                    .CornerPoint = r.MinPoint,
                    .DirectionOne = ReadVector(el, "DirectionOne"),
                    .DirectionTwo = ReadVector(el, "DirectionTwo"),
                    .DirectionThree = ReadVector(el, "DirectionThree")}
            End Get
        End Property

        Private Shared Function ReadVector(el As XElement, name As String) As Vector
            Dim c = If(CStr(el.Attribute(name)), "0 0 0").Split({" "c}, StringSplitOptions.RemoveEmptyEntries).
                Select(Function(t) Double.Parse(t, CultureInfo.InvariantCulture)).ToArray()
            Return New Vector(c(0), c(1), c(2))
        End Function
    End Class

    Public Class SurfaceBodies
        Inherits XmlCollection(Of SurfaceBody)
    End Class

    Public Class Point
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
    End Class

    Public Class Point2d
        Public Property X As Double
        Public Property Y As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
    End Class

    Public Class Vector
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub

        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property
    End Class

    Public Class Box
        Public Property MinPoint As Point
        Public Property MaxPoint As Point
    End Class

    Public Class OrientedBox
        Public Property CornerPoint As Point
        Public Property DirectionOne As Vector
        Public Property DirectionTwo As Vector
        Public Property DirectionThree As Vector
    End Class

    ''' <summary>Makes transient geometry objects (Application.TransientGeometry).</summary>
    Public Class TransientGeometry
        Public Function CreatePoint2d(Optional XCoord As Double = 0, Optional YCoord As Double = 0) As Point2d
            Return New Point2d(XCoord, YCoord)
        End Function

        Public Function CreatePoint(Optional XCoord As Double = 0, Optional YCoord As Double = 0, Optional ZCoord As Double = 0) As Point
            Return New Point(XCoord, YCoord, ZCoord)
        End Function

        Public Function CreateVector(Optional XCoord As Double = 0, Optional YCoord As Double = 0, Optional ZCoord As Double = 0) As Vector
            Return New Vector(XCoord, YCoord, ZCoord)
        End Function
    End Class

    ''' <summary>Makes transient bodies (Application.TransientBRep).</summary>
    Public Class TransientBRep
        ''' <summary>A copy of the body that belongs to no document.</summary>
        Public Function Copy(Body As SurfaceBody) As SurfaceBody
            Return XmlObject.Wrap(Of SurfaceBody)(New XElement(Body.Node))
        End Function
    End Class

End Namespace
