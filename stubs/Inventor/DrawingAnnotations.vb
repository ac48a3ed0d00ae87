' Stand-in for the Autodesk Inventor API (namespace Inventor): the annotations on a drawing sheet
' (balloons, centre marks and lines, feature control frames, hole and revision tables, surface texture
' symbols) and the drawing dimensions with their tolerances. Each is an element of its sheet:
'   <Balloons><Balloon BalloonStyle="..." Layer="..."><BalloonValueSets><BalloonValueSet Value="3"/></BalloonValueSets></Balloon></Balloons>
'   <DrawingDimensions>
'     <DrawingDimension ModelValue="2.5" DimensionStyle="..." Layer="..." IsInspectionDimension="true"
'                       InspectionShape="kRoundedEndsInspectionBorder" InspectionLabel="A" InspectionRate="100%">
'       <Tolerance ToleranceType="kLimitsFitsShowTolerance" HoleTolerance="H7" ShaftTolerance="" Upper="0.0021" Lower="0"/>
'     </DrawingDimension>
'     <BaselineDimensionSets><BaselineDimensionSet DimensionStyle="..." Layer="..."/></BaselineDimensionSets> ...
'   </DrawingDimensions>
'   <SurfaceTextureSymbols><SurfaceTextureSymbol SurfaceTextureType="kBasicSurfaceType" MaximumRoughness="Ra 3,2" LayDirection="8" ...>
'     <LeaderPoint X="10" Y="5"/></SurfaceTextureSymbol></SurfaceTextureSymbols>
' Lengths are in cm, as the host gives them.
Namespace Inventor

#Region "Balloons, centre marks, frames, tables"

    Public Class Balloon
        Inherits DrawingAnnotation(Of BalloonStyle)

        Public ReadOnly Property BalloonValueSets As BalloonValueSets
            Get
                Return Me.Part(Of BalloonValueSets)("BalloonValueSets")
            End Get
        End Property
    End Class

    Public Class Balloons
        Inherits XmlCollection(Of Balloon)
    End Class

    Public Class BalloonValueSet
        Inherits XmlObject

        Public Property Value As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property
    End Class

    Public Class BalloonValueSets
        Inherits XmlCollection(Of BalloonValueSet)
    End Class

    Public Class Centermark
        Inherits DrawingAnnotation(Of CentermarkStyle)
    End Class

    Public Class Centermarks
        Inherits XmlCollection(Of Centermark)
    End Class

    Public Class Centerline
        Inherits DrawingAnnotation(Of CentermarkStyle)
    End Class

    Public Class Centerlines
        Inherits XmlCollection(Of Centerline)
    End Class

    Public Class FeatureControlFrame
        Inherits DrawingAnnotation(Of FeatureControlFrameStyle)
    End Class

    Public Class FeatureControlFrames
        Inherits XmlCollection(Of FeatureControlFrame)
    End Class

    Public Class HoleTable
        Inherits DrawingAnnotation(Of HoleTableStyle)
    End Class

    Public Class HoleTables
        Inherits XmlCollection(Of HoleTable)
    End Class

    Public Class RevisionTable
        Inherits DrawingAnnotation(Of RevisionTableStyle)
    End Class

    Public Class RevisionTables
        Inherits XmlCollection(Of RevisionTable)
    End Class

#End Region

#Region "Surface texture symbols"

    Public Class SurfaceTextureSymbol
        Inherits DrawingAnnotation(Of SurfaceTextureStyle)

        Public Property SurfaceTextureType As SurfaceTextureTypeEnum
            Get
                Return GetProp(SurfaceTextureTypeEnum.kBasicSurfaceType)
            End Get
            Set(value As SurfaceTextureTypeEnum)
                SetProp(value)
            End Set
        End Property

        ''' <summary>Direction of lay: the bits of the host's LayDirectionTypeEnum (0: none).</summary>
        Public Property LayDirection As Integer
            Get
                Return GetProp(0)
            End Get
            Set(value As Integer)
                SetProp(value)
            End Set
        End Property

        Public Property ForceTail As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property Majority As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property AllAroundSymbol As Boolean
            Get
                Return GetProp(False)
            End Get
            Set(value As Boolean)
                SetProp(value)
            End Set
        End Property

        Public Property MaximumRoughness As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property MinimumRoughness As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property AdditionalRoughness As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property ProductionMethod As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property AdditionalProductionMethod As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property MachiningAllowance As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property SamplingLength As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property AdditionalSamplingLength As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        Public Property SurfaceWaviness As String
            Get
                Return GetProp("")
            End Get
            Set(value As String)
                SetProp(value)
            End Set
        End Property

        ''' <summary>The symbol's values as the host's newer definition object; it reads the same element.</summary>
        Public ReadOnly Property Definition As SurfaceTextureSymbolDefinition
            Get
                Return Wrap(Of SurfaceTextureSymbolDefinition)(Node)
            End Get
        End Property
    End Class

    ''' <summary>The first requirement is the symbol's (maximum) roughness value.</summary>
    Public Class SurfaceTextureSymbolDefinition
        Inherits XmlObject

        Public Property FirstRequirement As String
            Get
                Return GetValue("MaximumRoughness")
            End Get
            Set(value As String)
                SetValue("MaximumRoughness", value)
            End Set
        End Property
    End Class

    Public Class SurfaceTextureSymbols
        Inherits XmlCollection(Of SurfaceTextureSymbol)

        ''' <summary>Adds a symbol with its leader points (Point2d, cm) and the given values.</summary>
        Public Function Add(Points As ObjectCollection, SurfaceType As SurfaceTextureTypeEnum,
                            Optional ForceTail As Boolean = False, Optional Majority As Boolean = False,
                            Optional AllAroundSymbol As Boolean = False, Optional MaximumRoughness As String = "",
                            Optional MinimumRoughness As String = "", Optional AdditionalRoughness As String = "",
                            Optional ProductionMethod As String = "", Optional MachiningAllowance As String = "",
                            Optional SamplingLength As String = "") As SurfaceTextureSymbol
            Dim s = AddNew()
            For i = 1 To Points.Count
                ' Every item is cast to a Point2d and written as a LeaderPoint, so an item of any
                ' other type fails the cast. The host's Add also takes a GeometryIntent as the
                ' last item, to attach the symbol to drawing geometry; this stub does not support
                ' that.
                Dim p As Point2d = Points.Item(i)
                s.Node.Add(New XElement("LeaderPoint", New XAttribute("X", p.X), New XAttribute("Y", p.Y)))
            Next
            s.SurfaceTextureType = SurfaceType
            s.ForceTail = ForceTail
            s.Majority = Majority
            s.AllAroundSymbol = AllAroundSymbol
            s.MaximumRoughness = MaximumRoughness
            s.MinimumRoughness = MinimumRoughness
            s.AdditionalRoughness = AdditionalRoughness
            s.ProductionMethod = ProductionMethod
            s.MachiningAllowance = MachiningAllowance
            s.SamplingLength = SamplingLength
            Return s
        End Function
    End Class

#End Region

#Region "Dimensions"

    ''' <summary>A drawing dimension (DrawingDimension); Style is public for the late-bound callers.</summary>
    Public Class DrawingDimensionObject
        Inherits DrawingAnnotation(Of DimensionStyle)
        Implements DrawingDimension

        Public ReadOnly Property ModelValue As Double Implements DrawingDimension.ModelValue
            Get
                Return GetDouble("ModelValue")
            End Get
        End Property

        Public ReadOnly Property Tolerance As Tolerance Implements DrawingDimension.Tolerance
            Get
                Return Me.Part(Of Tolerance)("Tolerance")
            End Get
        End Property

        Public Overrides Property Layer As Layer Implements DrawingDimension.Layer
            Get
                Return MyBase.Layer
            End Get
            Set(value As Layer)
                MyBase.Layer = value
            End Set
        End Property

        Public Property IsInspectionDimension As Boolean Implements DrawingDimension.IsInspectionDimension
            Get
                Return GetBool("IsInspectionDimension")
            End Get
            Set(value As Boolean)
                SetValue("IsInspectionDimension", value)
            End Set
        End Property

        ''' <summary>Shape, label and rate of an inspection dimension; label and rate are Nothing when not set.</summary>
        Public Sub GetInspectionDimensionData(ByRef Shape As InspectionDimensionShapeEnum, ByRef Label As String, ByRef Rate As String) Implements DrawingDimension.GetInspectionDimensionData
            Shape = GetProp(InspectionDimensionShapeEnum.kNoInspectionBorder, "InspectionShape")
            Label = GetValue("InspectionLabel", Nothing)
            Rate = GetValue("InspectionRate", Nothing)
        End Sub
    End Class

    ''' <summary>The dimensions of a sheet (DrawingDimensions) and its dimension sets.</summary>
    Public Class DrawingDimensionsObject
        Inherits XmlCollection(Of DrawingDimensionObject)
        Implements DrawingDimensions

        Protected Overrides ReadOnly Property ElementName As String
            Get
                Return "DrawingDimension"
            End Get
        End Property

        Default Public Overloads ReadOnly Property Item(Index As Integer) As DrawingDimension Implements DrawingDimensions.Item
            Get
                Return MyBase.Item(Index)
            End Get
        End Property

        Private Function GetDimensionsEnumerator() As IEnumerator Implements DrawingDimensions.GetEnumerator
            Return GetEnumerator()
        End Function

        Public ReadOnly Property BaselineDimensionSets As BaselineDimensionSets Implements DrawingDimensions.BaselineDimensionSets
            Get
                Return Me.Part(Of BaselineDimensionSets)("BaselineDimensionSets")
            End Get
        End Property

        Public ReadOnly Property OrdinateDimensionSets As OrdinateDimensionSets Implements DrawingDimensions.OrdinateDimensionSets
            Get
                Return Me.Part(Of OrdinateDimensionSets)("OrdinateDimensionSets")
            End Get
        End Property

        Public ReadOnly Property ChainDimensionSets As ChainDimensionSets Implements DrawingDimensions.ChainDimensionSets
            Get
                Return Me.Part(Of ChainDimensionSets)("ChainDimensionSets")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Tolerance of a dimension, in cm. SetToFits stores the fit. The stand-in keeps no fit tables: the
    ''' limits are stored values, HoleUpper/HoleLower while the dimension shows only its hole tolerance,
    ''' ShaftUpper/ShaftLower while it shows only its shaft tolerance, else (or when those are not
    ''' stored) Upper/Lower:
    '''   &lt;Tolerance ToleranceType="kLimitsFitsStackedTolerance" HoleTolerance="H7" ShaftTolerance="g6"
    '''              HoleUpper="0.0015" HoleLower="0" ShaftUpper="-0.0005" ShaftLower="-0.0014"/&gt;
    ''' </summary>
    Public Class Tolerance
        Inherits XmlObject

        Public ReadOnly Property ToleranceType As ToleranceTypeEnum
            Get
                Return GetProp(ToleranceTypeEnum.kDefaultTolerance, "ToleranceType")
            End Get
        End Property

        Public ReadOnly Property HoleTolerance As String
            Get
                Return GetValue("HoleTolerance")
            End Get
        End Property

        Public ReadOnly Property ShaftTolerance As String
            Get
                Return GetValue("ShaftTolerance")
            End Get
        End Property

        Public ReadOnly Property Upper As Double
            Get
                Return Limit("Upper")
            End Get
        End Property

        Public ReadOnly Property Lower As Double
            Get
                Return Limit("Lower")
            End Get
        End Property

        ''' <summary>The stored limit of the fit shown now (see the class).</summary>
        Private Function Limit(name As String) As Double
            Dim shown As String = ""
            If HoleTolerance.Length > 0 AndAlso ShaftTolerance.Length = 0 Then shown = "Hole"
            If ShaftTolerance.Length > 0 AndAlso HoleTolerance.Length = 0 Then shown = "Shaft"
            Return GetDouble(shown & name, GetDouble(name))
        End Function

        Public Sub SetToFits(ToleranceType As ToleranceTypeEnum, HoleTolerance As String, ShaftTolerance As String)
            SetValue("ToleranceType", ToleranceType)
            SetValue("HoleTolerance", HoleTolerance)
            SetValue("ShaftTolerance", ShaftTolerance)
        End Sub
    End Class

    Public Class BaselineDimensionSet
        Inherits DrawingAnnotation(Of DimensionStyle)
    End Class

    Public Class BaselineDimensionSets
        Inherits XmlCollection(Of BaselineDimensionSet)
    End Class

    Public Class ChainDimensionSet
        Inherits DrawingAnnotation(Of DimensionStyle)
    End Class

    Public Class ChainDimensionSets
        Inherits XmlCollection(Of ChainDimensionSet)
    End Class

    Public Class OrdinateDimensionSet
        Inherits DrawingAnnotation(Of DimensionStyle)
    End Class

    Public Class OrdinateDimensionSets
        Inherits XmlCollection(Of OrdinateDimensionSet)
    End Class

#End Region

End Namespace
