' Stand-in for the Autodesk Inventor API (namespace Inventor): the styles manager of a drawing, its styles
' and layers. They are kept in the drawing's XML, the active standard named by the manager:
'   <StylesManager DrawingStandardStyle="Norm (DIN)">
'     <StandardStyles><DrawingStandardStyle Name="Norm (DIN)" ObjectDefaultsStyle="Objektstandards (DIN)"/></StandardStyles>
'     <ObjectDefaultsStyles><ObjectDefaultsStyle Name="Objektstandards (DIN)">
'       <FeatureControlFrame FeatureControlFrameStyle="Form- und Lagetoleranz (DIN)" Layer="Symbole (DIN)"/>
'     </ObjectDefaultsStyle></ObjectDefaultsStyles>
'     <BalloonStyles><BalloonStyle Name="Positionsnummer (DIN)" StyleLocation="kBothStyleLocation" UpToDate="true"/></BalloonStyles>
'     <Layers><Layer Name="Symbole (DIN)"/></Layers>  ... DimensionStyles, CentermarkStyles, TextStyles, ...
'   </StylesManager>
' A style is in use while anything in the drawing names it (see DrawingBase.vb). A standard of another
' drawing made the active one is copied in with the object defaults, styles and layers it names.
Namespace Inventor

    Public Class DrawingStylesManager
        Inherits XmlObject

        Public Property ActiveStandardStyle As DrawingStandardStyle
            Get
                Return If(Me.GetRef(Of DrawingStandardStyleObject)(), StandardStyles.Cast(Of DrawingStandardStyle)().FirstOrDefault())
            End Get
            Set(value As DrawingStandardStyle)
                Dim oStandard = DirectCast(value, DrawingStandardStyleObject)
                If oStandard IsNot Nothing AndAlso oStandard.DocumentNode IsNot DocumentNode Then TakeOver(oStandard.Node)
                Me.SetRef(oStandard)
            End Set
        End Property

        ''' <summary>
        ''' Brings a style of another drawing into this one together with the styles and layers it names
        ''' (a standard its object defaults, these their styles and layers), as the host does when a
        ''' standard comes from a template or the style library. One of the same kind and name that is
        ''' here already is kept.
        ''' </summary>
        Private Sub TakeOver(el As XElement)
            Dim source = el.Ancestors("StylesManager").First()
            Dim name = CStr(el.Attribute("Name"))
            Dim group = Child(el.Parent.Name.LocalName)
            If group.Elements(el.Name).Any(Function(e) CStr(e.Attribute("Name")) = name) Then Exit Sub
            group.Add(New XElement(el))
            For Each att In el.DescendantsAndSelf().Attributes().ToList()
                Dim used = source.Descendants(att.Name.LocalName).FirstOrDefault(Function(e) CStr(e.Attribute("Name")) = att.Value)
                If used IsNot Nothing Then TakeOver(used)
            Next
        End Sub

        Public ReadOnly Property StandardStyles As DrawingStandardStylesEnumerator
            Get
                Return Me.Part(Of DrawingStandardStylesEnumeratorObject)("StandardStyles")
            End Get
        End Property

        Public ReadOnly Property ObjectDefaultsStyles As ObjectDefaultsStylesEnumerator
            Get
                Return Me.Part(Of ObjectDefaultsStylesEnumerator)("ObjectDefaultsStyles")
            End Get
        End Property

        Public ReadOnly Property BalloonStyles As BalloonStylesEnumerator
            Get
                Return Me.Part(Of BalloonStylesEnumerator)("BalloonStyles")
            End Get
        End Property

        Public ReadOnly Property CentermarkStyles As CentermarkStylesEnumerator
            Get
                Return Me.Part(Of CentermarkStylesEnumerator)("CentermarkStyles")
            End Get
        End Property

        Public ReadOnly Property DimensionStyles As DimensionStylesEnumerator
            Get
                Return Me.Part(Of DimensionStylesEnumerator)("DimensionStyles")
            End Get
        End Property

        Public ReadOnly Property FeatureControlFrameStyles As FeatureControlFrameStylesEnumerator
            Get
                Return Me.Part(Of FeatureControlFrameStylesEnumerator)("FeatureControlFrameStyles")
            End Get
        End Property

        Public ReadOnly Property HoleTableStyles As HoleTableStylesEnumerator
            Get
                Return Me.Part(Of HoleTableStylesEnumerator)("HoleTableStyles")
            End Get
        End Property

        Public ReadOnly Property Layers As LayersEnumerator
            Get
                Return Me.Part(Of LayersEnumerator)("Layers")
            End Get
        End Property

        Public ReadOnly Property LeaderStyles As LeaderStylesEnumerator
            Get
                Return Me.Part(Of LeaderStylesEnumerator)("LeaderStyles")
            End Get
        End Property

        Public ReadOnly Property PartsListStyles As PartsListStylesEnumerator
            Get
                Return Me.Part(Of PartsListStylesEnumerator)("PartsListStyles")
            End Get
        End Property

        Public ReadOnly Property RevisionTableStyles As RevisionTableStylesEnumerator
            Get
                Return Me.Part(Of RevisionTableStylesEnumerator)("RevisionTableStyles")
            End Get
        End Property

        Public ReadOnly Property SurfaceTextureStyles As SurfaceTextureStylesEnumerator
            Get
                Return Me.Part(Of SurfaceTextureStylesEnumerator)("SurfaceTextureStyles")
            End Get
        End Property

        Public ReadOnly Property TableStyles As TableStylesEnumerator
            Get
                Return Me.Part(Of TableStylesEnumerator)("TableStyles")
            End Get
        End Property

        Public ReadOnly Property TextStyles As TextStylesEnumerator
            Get
                Return Me.Part(Of TextStylesEnumerator)("TextStyles")
            End Get
        End Property
    End Class

#Region "Styles"

    ''' <summary>
    ''' Common part of all drawing styles and layers. StyleLocation and UpToDate are stored (default: a
    ''' local style, up to date); UpdateFromGlobal marks the style up to date again.
    ''' </summary>
    Public Class Style
        Inherits XmlObject

        Public Overridable Property Name As String
            Get
                Return GetValue("Name")
            End Get
            Set(value As String)
                Me.Rename(value)
            End Set
        End Property

        Public ReadOnly Property InUse As Boolean
            Get
                Return Me.IsUsed()
            End Get
        End Property

        Public ReadOnly Property StyleLocation As StyleLocationEnum
            Get
                Return GetProp(StyleLocationEnum.kLocalStyleLocation, "StyleLocation")
            End Get
        End Property

        Public ReadOnly Property UpToDate As Boolean
            Get
                Return GetBool("UpToDate", True)
            End Get
        End Property

        Public Sub UpdateFromGlobal()
            SetValue("UpToDate", True)
        End Sub

        Public Sub Delete()
            Me.DeleteUnused()
        End Sub
    End Class

    Public Class Layer
        Inherits Style
    End Class

    Public Class BalloonStyle
        Inherits Style
    End Class

    Public Class CentermarkStyle
        Inherits Style
    End Class

    Public Class DimensionStyle
        Inherits Style
    End Class

    Public Class FeatureControlFrameStyle
        Inherits Style
    End Class

    Public Class HoleTableStyle
        Inherits Style
    End Class

    Public Class LeaderStyle
        Inherits Style
    End Class

    Public Class PartsListStyle
        Inherits Style
    End Class

    Public Class RevisionTableStyle
        Inherits Style
    End Class

    Public Class SurfaceTextureStyle
        Inherits Style
    End Class

    Public Class TableStyle
        Inherits Style
    End Class

    Public Class TextStyle
        Inherits Style
    End Class

    ''' <summary>Object defaults: per kind of object a child element naming its default style and layer.</summary>
    Public Class ObjectDefaultsStyle
        Inherits Style

        Public Property FeatureControlFrameStyle As FeatureControlFrameStyle
            Get
                Return Me.GetRef(Of FeatureControlFrameStyle)(Child("FeatureControlFrame"))
            End Get
            Set(value As FeatureControlFrameStyle)
                Me.SetRef(value, Child("FeatureControlFrame"))
            End Set
        End Property

        Public Property FeatureControlFrameLayer As Layer
            Get
                Return Me.GetRef(Of Layer)(Child("FeatureControlFrame"))
            End Get
            Set(value As Layer)
                Me.SetRef(value, Child("FeatureControlFrame"))
            End Set
        End Property
    End Class

    ''' <summary>A standard (DrawingStandardStyle); names its active object defaults.</summary>
    Public Class DrawingStandardStyleObject
        Inherits Style
        Implements DrawingStandardStyle

        Public Overrides Property Name As String Implements DrawingStandardStyle.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property

        Public Property ActiveObjectDefaults As ObjectDefaultsStyle Implements DrawingStandardStyle.ActiveObjectDefaults
            Get
                Return Me.GetRef(Of ObjectDefaultsStyle)()
            End Get
            Set(value As ObjectDefaultsStyle)
                Me.SetRef(value)
            End Set
        End Property
    End Class

#End Region

#Region "Enumerators"

    Public Class DrawingStandardStylesEnumeratorObject
        Inherits XmlCollection(Of DrawingStandardStyleObject)
        Implements DrawingStandardStylesEnumerator

        Protected Overrides ReadOnly Property ElementName As String
            Get
                Return "DrawingStandardStyle"
            End Get
        End Property

        Default Public Shadows ReadOnly Property Item(Index As Object) As DrawingStandardStyle Implements DrawingStandardStylesEnumerator.Item
            Get
                Return MyBase.Item(Index)
            End Get
        End Property

        Private Function GetStandardsEnumerator() As IEnumerator Implements DrawingStandardStylesEnumerator.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ObjectDefaultsStylesEnumerator
        Inherits XmlCollection(Of ObjectDefaultsStyle)
    End Class

    Public Class LayersEnumerator
        Inherits XmlCollection(Of Layer)
    End Class

    Public Class BalloonStylesEnumerator
        Inherits XmlCollection(Of BalloonStyle)
    End Class

    Public Class CentermarkStylesEnumerator
        Inherits XmlCollection(Of CentermarkStyle)
    End Class

    Public Class DimensionStylesEnumerator
        Inherits XmlCollection(Of DimensionStyle)
    End Class

    Public Class FeatureControlFrameStylesEnumerator
        Inherits XmlCollection(Of FeatureControlFrameStyle)
    End Class

    Public Class HoleTableStylesEnumerator
        Inherits XmlCollection(Of HoleTableStyle)
    End Class

    Public Class LeaderStylesEnumerator
        Inherits XmlCollection(Of LeaderStyle)
    End Class

    Public Class PartsListStylesEnumerator
        Inherits XmlCollection(Of PartsListStyle)
    End Class

    Public Class RevisionTableStylesEnumerator
        Inherits XmlCollection(Of RevisionTableStyle)
    End Class

    Public Class SurfaceTextureStylesEnumerator
        Inherits XmlCollection(Of SurfaceTextureStyle)
    End Class

    Public Class TableStylesEnumerator
        Inherits XmlCollection(Of TableStyle)
    End Class

    Public Class TextStylesEnumerator
        Inherits XmlCollection(Of TextStyle)
    End Class

    ''' <summary>The text styles of a drawing under the name the host also uses for them.</summary>
    Public Class TextStyles
        Inherits TextStylesEnumerator
    End Class

#End Region

End Namespace
