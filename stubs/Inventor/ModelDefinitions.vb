' Stand-in for the Autodesk Inventor API (namespace Inventor): the component definitions of parts and
' assemblies with what hangs on them (model states, iPart factory, BOM, occurrences, bodies). Each is the
' element "ComponentDefinition" of its document's XML:
'   <Document Type="Part"><ComponentDefinition BOMStructure="kNormalBOMStructure" IsiPartMember="false">
'     <Parameters/> <SurfaceBodies/> <ModelStates><ModelState Name="[Primär]"/></ModelStates>
'     <iPartFactory CustomFactory="false"/>   (only in an iPart factory)
'   </ComponentDefinition></Document>
' An assembly's definition holds <Occurrences> and <BOM> (see ModelOccurrences.vb and ModelBom.vb).
Namespace Inventor

    ''' <summary>Common part of the part, assembly and virtual component definitions.</summary>
    Public Class ComponentDefinition
        Inherits XmlObject

        ''' <summary>The document this definition belongs to.</summary>
        Public ReadOnly Property Document As Object
            Get
                Return ModelTools.OwnerDocument(Node)
            End Get
        End Property

        Public Property BOMStructure As BOMStructureEnum
            Get
                Return CType([Enum].Parse(GetType(BOMStructureEnum), GetValue("BOMStructure", BOMStructureEnum.kNormalBOMStructure.ToString())), BOMStructureEnum)
            End Get
            Set(value As BOMStructureEnum)
                SetValue("BOMStructure", value.ToString())
            End Set
        End Property

        Public ReadOnly Property ModelStates As ModelStates
            Get
                Return Wrap(Of ModelStates)(Child("ModelStates"))
            End Get
        End Property
    End Class

    Public Class PartComponentDefinition
        Inherits ComponentDefinition

        ''' <summary>A sheet metal definition in a part of the sheet metal subtype.</summary>
        Public ReadOnly Property Type As ObjectTypeEnum
            Get
                Dim doc = ModelTools.OwnerDocument(Node)
                If doc IsNot Nothing AndAlso doc.SubType = _Document.SheetMetalSubType Then Return ObjectTypeEnum.kSheetMetalComponentDefinitionObject
                Return ObjectTypeEnum.kPartComponentDefinitionObject
            End Get
        End Property

        Public ReadOnly Property Parameters As Parameters
            Get
                Return Wrap(Of Parameters)(Child("Parameters"))
            End Get
        End Property

        Public ReadOnly Property SurfaceBodies As SurfaceBodies
            Get
                Return Wrap(Of SurfaceBodies)(Child("SurfaceBodies"))
            End Get
        End Property

        ''' <summary>True when the part is an iPart factory (its definition holds an iPartFactory element).</summary>
        Public ReadOnly Property IsiPartFactory As Boolean
            Get
                Return Node.Element("iPartFactory") IsNot Nothing
            End Get
        End Property

        ''' <summary>The iPart factory; Nothing for a part that is none.</summary>
        Public ReadOnly Property iPartFactory As iPartFactory
            Get
                Return Wrap(Of iPartFactory)(Node.Element("iPartFactory"))
            End Get
        End Property

        ''' <summary>True when the part is a member made by an iPart factory.</summary>
        Public ReadOnly Property IsiPartMember As Boolean
            Get
                Return GetBool("IsiPartMember")
            End Get
        End Property
    End Class

    Public Class AssemblyComponentDefinition
        Inherits ComponentDefinition

        ''' <summary>Occurrences entered by ComponentOccurrence.Edit, the previous ones first (not saved).</summary>
        Friend ReadOnly EditStack As New Stack(Of ComponentOccurrence)

        Public ReadOnly Property Type As ObjectTypeEnum
            Get
                Return ObjectTypeEnum.kAssemblyComponentDefinitionObject
            End Get
        End Property

        Public ReadOnly Property Parameters As Parameters
            Get
                Return Wrap(Of Parameters)(Child("Parameters"))
            End Get
        End Property

        Public ReadOnly Property BOM As BOM
            Get
                Return Wrap(Of BOM)(Child("BOM"))
            End Get
        End Property

        Public ReadOnly Property Occurrences As ComponentOccurrences
            Get
                Return Wrap(Of ComponentOccurrences)(Child("Occurrences"))
            End Get
        End Property

        Friend ActiveOcc As ComponentOccurrence

        ''' <summary>The occurrence being edited in place (ComponentOccurrence.Edit); Nothing at top level.</summary>
        Public ReadOnly Property ActiveOccurrence As ComponentOccurrence
            Get
                Return ActiveOcc
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Definition of a virtual component: no file of its own, stored in the assembly that uses it
    ''' (an occurrence or BOM row element marked Virtual="true" holds it as its ComponentDefinition).
    ''' </summary>
    Public Class VirtualComponentDefinition
        Inherits ComponentDefinition
    End Class

    ''' <summary>Component definitions of a BOM row (the first one is the row's own).</summary>
    Public Class ComponentDefinitions
        Inherits ListCollection(Of ComponentDefinition)
    End Class

    Public Class ModelState
        Inherits XmlObject

        Public Property Name As String
            Get
                Return GetValue("Name")
            End Get
            Set(value As String)
                SetValue("Name", value)
            End Set
        End Property
    End Class

    Public Class ModelStates
        Inherits XmlCollection(Of ModelState)
    End Class

    ''' <summary>The iPart factory of a part (its element iPartFactory).</summary>
    Public Class iPartFactory
        Inherits XmlObject

        ''' <summary>True for a factory of custom members (editable columns), False for standard ones.</summary>
        Public ReadOnly Property CustomFactory As Boolean
            Get
                Return GetBool("CustomFactory")
            End Get
        End Property
    End Class

End Namespace
