' Stand-in for the Autodesk Inventor API (namespace Inventor): border, title block and sketched symbol
' definitions of a drawing, their placed instances on the sheets, and the sketch of a symbol definition:
'   <BorderDefinitions><BorderDefinition Name="Rahmen A3"/></BorderDefinitions>
'   <TitleBlockDefinitions><TitleBlockDefinition Name="DIN"/></TitleBlockDefinitions>
'   <SketchedSymbolDefinitions><SketchedSymbolDefinition Name="Klammer Auf">
'     <DrawingSketch><SketchArcs><SketchArc StartX="0.2" StartY="0.05" ... /></SketchArcs>
'       <SketchPoints><SketchPoint X="0" Y="0" HoleCenter="true" InsertionPoint="true"/></SketchPoints></DrawingSketch>
'   </SketchedSymbolDefinition></SketchedSymbolDefinitions>
'   on a sheet: <Border BorderDefinition="Rahmen A3"/> <TitleBlock TitleBlockDefinition="DIN"/>
'   <SketchedSymbols><SketchedSymbol SketchedSymbolDefinition="Klammer Auf" X="0" Y="0" Rotation="0" Scale="1"/></SketchedSymbols>
' A definition is referenced while a sheet names it.
Namespace Inventor

#Region "Definitions"

    ''' <summary>Common part of border, title block and sketched symbol definitions.</summary>
    Public Class DrawingResourceDefinition
        Inherits XmlObject

        Public Property Name As String
            Get
                Return GetValue("Name")
            End Get
            Set(value As String)
                Me.Rename(value)
            End Set
        End Property

        Public ReadOnly Property IsReferenced As Boolean
            Get
                Return Me.IsUsed()
            End Get
        End Property

        Public Sub Delete()
            Me.DeleteUnused()
        End Sub

        ''' <summary>
        ''' Copies the definition into the target drawing. One of the same name there is overwritten
        ''' when ReplaceExisting is True (it keeps being referenced), else the copy is refused.
        ''' </summary>
        Protected Function CopyElementTo(TargetDocument As _DrawingDocument, ReplaceExisting As Boolean) As XElement
            Dim target = TargetDocument.Child(Node.Parent.Name.LocalName)
            Dim existing = target.Elements(Node.Name).FirstOrDefault(Function(e) CStr(e.Attribute("Name")) = Name)
            If existing Is Nothing Then
                existing = New XElement(Node)
                target.Add(existing)
            ElseIf ReplaceExisting Then
                Dim copy As New XElement(Node)
                existing.ReplaceAll(copy.Attributes(), copy.Nodes())
            Else
                Throw New ArgumentException("Eine Definition dieses Namens gibt es schon: " & Name)
            End If
            Return existing
        End Function
    End Class

    Public Class BorderDefinition
        Inherits DrawingResourceDefinition

        Public Function CopyTo(TargetDocument As _DrawingDocument, Optional ReplaceExisting As Boolean = False) As BorderDefinition
            Return Wrap(Of BorderDefinition)(CopyElementTo(TargetDocument, ReplaceExisting))
        End Function
    End Class

    Public Class BorderDefinitions
        Inherits XmlCollection(Of BorderDefinition)
    End Class

    Public Class TitleBlockDefinition
        Inherits DrawingResourceDefinition

        Public Function CopyTo(TargetDocument As _DrawingDocument, Optional ReplaceExisting As Boolean = False) As TitleBlockDefinition
            Return Wrap(Of TitleBlockDefinition)(CopyElementTo(TargetDocument, ReplaceExisting))
        End Function
    End Class

    Public Class TitleBlockDefinitions
        Inherits XmlCollection(Of TitleBlockDefinition)
    End Class

    ''' <summary>A symbol definition; Edit opens its sketch, ExitEdit keeps or drops the changes.</summary>
    Public Class SketchedSymbolDefinition
        Inherits DrawingResourceDefinition

        ''' <summary>The sketch as it was when Edit began.</summary>
        Private _sketchBefore As XElement

        Public Function CopyTo(TargetDocument As _DrawingDocument, Optional ReplaceExisting As Boolean = False) As SketchedSymbolDefinition
            Return Wrap(Of SketchedSymbolDefinition)(CopyElementTo(TargetDocument, ReplaceExisting))
        End Function

        Public Sub Edit(ByRef DrawingSketch As DrawingSketch)
            _sketchBefore = New XElement(Child("DrawingSketch"))
            DrawingSketch = Me.Part(Of DrawingSketchObject)("DrawingSketch")
        End Sub

        Public Sub ExitEdit(Optional SaveChanges As Boolean = True)
            If Not SaveChanges AndAlso _sketchBefore IsNot Nothing Then
                Child("DrawingSketch").ReplaceAll(_sketchBefore.Attributes(), _sketchBefore.Nodes())
            End If
            _sketchBefore = Nothing
        End Sub

        ''' <summary>
        ''' The collection is not a definition: the host's cast of one into the other fails, and so does
        ''' this one.
        ''' </summary>
        Public Shared Narrowing Operator CType(value As SketchedSymbolDefinitions) As SketchedSymbolDefinition
            Throw New InvalidCastException("SketchedSymbolDefinitions ist keine SketchedSymbolDefinition.")
        End Operator
    End Class

    Public Class SketchedSymbolDefinitions
        Inherits XmlCollection(Of SketchedSymbolDefinition)

        Public Function Add(Name As String) As SketchedSymbolDefinition
            Return AddNew(Name)
        End Function
    End Class

#End Region

#Region "Placed on a sheet"

    Public Class Border
        Inherits XmlObject

        ''' <summary>Name of the border's definition.</summary>
        Public ReadOnly Property Name As String
            Get
                Return GetValue("BorderDefinition")
            End Get
        End Property

        Public Sub Delete()
            Node.Remove()
        End Sub
    End Class

    Public Class TitleBlock
        Inherits XmlObject

        ''' <summary>Name of the title block's definition.</summary>
        Public ReadOnly Property Name As String
            Get
                Return GetValue("TitleBlockDefinition")
            End Get
        End Property

        Public Sub Delete()
            Node.Remove()
        End Sub
    End Class

    Public Class SketchedSymbol
        Inherits XmlObject

        ''' <summary>Name of the symbol's definition.</summary>
        Public ReadOnly Property Name As String
            Get
                Return GetValue("SketchedSymbolDefinition")
            End Get
        End Property

        Public Sub Delete()
            Node.Remove()
        End Sub
    End Class

    Public Class SketchedSymbols
        Inherits XmlCollection(Of SketchedSymbol)

        ''' <summary>Places the definition (object or name) at Position (cm).</summary>
        Public Function Add(SketchedSymbolDefinition As Object, Position As Point2d, Optional Rotation As Double = 0,
                            Optional Scale As Double = 1, Optional PromptStrings As Object = Nothing) As SketchedSymbol
            Dim s = AddNew()
            s.SetValue("SketchedSymbolDefinition", RefName(Me, SketchedSymbolDefinition))
            s.SetValue("X", Position.X)
            s.SetValue("Y", Position.Y)
            s.SetValue("Rotation", Rotation)
            s.SetValue("Scale", Scale)
            Return s
        End Function
    End Class

#End Region

#Region "Sketch of a symbol definition"

    Public Class DrawingSketchObject
        Inherits XmlObject
        Implements DrawingSketch

        Public ReadOnly Property Type As ObjectTypeEnum Implements DrawingSketch.Type
            Get
                Return ObjectTypeEnum.kDrawingSketchObject
            End Get
        End Property

        Public ReadOnly Property SketchArcs As SketchArcs Implements DrawingSketch.SketchArcs
            Get
                Return Me.Part(Of SketchArcs)("SketchArcs")
            End Get
        End Property

        Public ReadOnly Property SketchPoints As SketchPoints Implements DrawingSketch.SketchPoints
            Get
                Return Me.Part(Of SketchPoints)("SketchPoints")
            End Get
        End Property
    End Class

    ''' <summary>An arc through three points (cm).</summary>
    Public Class SketchArc
        Inherits XmlObject
    End Class

    Public Class SketchArcs
        Inherits XmlCollection(Of SketchArc)

        Public Function AddByThreePoints(StartPoint As Point2d, PointOnArc As Point2d, EndPoint As Point2d) As SketchArc
            Dim a = AddNew()
            a.SetValue("StartX", StartPoint.X)
            a.SetValue("StartY", StartPoint.Y)
            a.SetValue("OnArcX", PointOnArc.X)
            a.SetValue("OnArcY", PointOnArc.Y)
            a.SetValue("EndX", EndPoint.X)
            a.SetValue("EndY", EndPoint.Y)
            Return a
        End Function
    End Class

    Public Class SketchPoint
        Inherits XmlObject

        ''' <summary>The point where the symbol is placed; a sketch has at most one.</summary>
        Public Property InsertionPoint As Boolean
            Get
                Return GetBool("InsertionPoint")
            End Get
            Set(value As Boolean)
                If value Then Node.Parent.Elements(Node.Name).Attributes("InsertionPoint").Remove()
                SetValue("InsertionPoint", value)
            End Set
        End Property
    End Class

    Public Class SketchPoints
        Inherits XmlCollection(Of SketchPoint)

        Public Function Add(Point As Point2d, Optional HoleCenter As Boolean = True) As SketchPoint
            Dim p = AddNew()
            p.SetValue("X", Point.X)
            p.SetValue("Y", Point.Y)
            p.SetValue("HoleCenter", HoleCenter)
            Return p
        End Function
    End Class

#End Region

End Namespace
