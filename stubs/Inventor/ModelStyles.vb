' Stand-in for the Autodesk Inventor API (namespace Inventor): the render styles, lighting styles and
' materials of a part or assembly, kept in the document's XML:
'   <RenderStyles><RenderStyle Name="Rot" StyleLocation="kLocalStyleLocation" UpToDate="true"/></RenderStyles>
'   <LightingStyles><LightingStyle .../></LightingStyles>  <Materials><Material .../></Materials>
' As with the drawing styles (DrawingBase.vb), a style is in use while anything in the document names it in
' an attribute of its kind, e.g. <ComponentDefinition Material="Stahl" RenderStyle="Blau" LightingStyle="Studio"/>.
Namespace Inventor

    ''' <summary>Common part of the model styles: name, where the style lives, whether it is used.</summary>
    Public Class ModelStyle
        Inherits XmlObject

        Public Property Name As String
            Get
                Return GetValue("Name")
            End Get
            Set(value As String)
                SetValue("Name", value)
            End Set
        End Property

        Public ReadOnly Property StyleLocation As StyleLocationEnum
            Get
                Return CType([Enum].Parse(GetType(StyleLocationEnum), GetValue("StyleLocation", StyleLocationEnum.kLocalStyleLocation.ToString())), StyleLocationEnum)
            End Get
        End Property

        Public ReadOnly Property InUse As Boolean
            Get
                Return Me.IsUsed()
            End Get
        End Property

        Public ReadOnly Property UpToDate As Boolean
            Get
                Return GetBool("UpToDate", True)
            End Get
        End Property

        ''' <summary>Removes the style from the document; like the host, refuses while it is in use.</summary>
        Public Sub Delete()
            Me.DeleteUnused()
        End Sub
    End Class

    Public Class RenderStyle
        Inherits ModelStyle
    End Class

    Public Class LightingStyle
        Inherits ModelStyle
    End Class

    Public Class Material
        Inherits ModelStyle
    End Class

    Public Class RenderStyles
        Inherits XmlCollection(Of RenderStyle)
    End Class

    Public Class LightingStyles
        Inherits XmlCollection(Of LightingStyle)
    End Class

    Public Class Materials
        Inherits XmlCollection(Of Material)
    End Class

End Namespace
