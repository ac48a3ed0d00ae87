' Stand-in for the Autodesk Inventor API (namespace Inventor): the bill of materials of an assembly.
' Its views and rows are stored in the assembly's XML, not worked out from the occurrences. A row names
' its document by file name (absolute, or relative to the assembly's folder); a virtual row holds its
' definition itself:
'   <ComponentDefinition><BOM StructuredViewEnabled="true" PartsOnlyViewEnabled="false" RequiresUpdate="false">
'     <BOMViews><BOMView Name="Strukturiert"><BOMRows>
'       <BOMRow ItemNumber="1" ItemQuantity="1" TotalQuantity="1" FileName="Baugruppe.iam">
'         <ChildRows><BOMRow ItemNumber="1.1" ItemQuantity="2" TotalQuantity="2" FileName="Welle.ipt"/></ChildRows>
'       </BOMRow>
'       <BOMRow ItemNumber="2" ItemQuantity="1" TotalQuantity="1" Virtual="true"><ComponentDefinition BOMStructure="kPurchasedBOMStructure"/></BOMRow>
'     </BOMRows></BOMView></BOMViews>
'   </BOM></ComponentDefinition>
Namespace Inventor

    Public Class BOM
        Inherits XmlObject

        Public Property StructuredViewEnabled As Boolean
            Get
                Return GetBool("StructuredViewEnabled")
            End Get
            Set(value As Boolean)
                SetValue("StructuredViewEnabled", value)
            End Set
        End Property

        Public Property PartsOnlyViewEnabled As Boolean
            Get
                Return GetBool("PartsOnlyViewEnabled")
            End Get
            Set(value As Boolean)
                SetValue("PartsOnlyViewEnabled", value)
            End Set
        End Property

        Public ReadOnly Property RequiresUpdate As Boolean
            Get
                Return GetBool("RequiresUpdate")
            End Get
        End Property

        Public ReadOnly Property BOMViews As BOMViews
            Get
                Return Wrap(Of BOMViews)(Child("BOMViews"))
            End Get
        End Property
    End Class

    ''' <summary>The views of a BOM by index or by name ("Unbenannt", "Strukturiert", "Nur Bauteile").</summary>
    Public Class BOMViews
        Inherits XmlCollection(Of BOMView)
    End Class

    Public Class BOMView
        Inherits XmlObject

        Public ReadOnly Property Name As String
            Get
                Return GetValue("Name")
            End Get
        End Property

        Public ReadOnly Property BOMRows As BOMRowsEnumerator
            Get
                Return Wrap(Of BOMRowsEnumerator)(Child("BOMRows"))
            End Get
        End Property
    End Class

    Public Class BOMRowsEnumerator
        Inherits XmlCollection(Of BOMRow)
    End Class

    Public Class BOMRow
        Inherits XmlObject

        Public Property ItemNumber As String
            Get
                Return GetValue("ItemNumber")
            End Get
            Set(value As String)
                SetValue("ItemNumber", value)
            End Set
        End Property

        Public ReadOnly Property ItemQuantity As Integer
            Get
                Return CInt(GetDouble("ItemQuantity"))
            End Get
        End Property

        Public Property TotalQuantity As String
            Get
                Return GetValue("TotalQuantity", ItemQuantity.ToString())
            End Get
            Set(value As String)
                SetValue("TotalQuantity", value)
            End Set
        End Property

        ''' <summary>The rows below this one; Nothing when there are none.</summary>
        Public ReadOnly Property ChildRows As BOMRowsEnumerator
            Get
                Dim el = Node.Element("ChildRows")
                If el Is Nothing OrElse el.Element("BOMRow") Is Nothing Then Return Nothing
                Return Wrap(Of BOMRowsEnumerator)(el)
            End Get
        End Property

        ''' <summary>The definition of the row's document (opened through Documents.Open), or its virtual one.</summary>
        Public ReadOnly Property ComponentDefinitions As ComponentDefinitions
            Get
                Dim result As New ComponentDefinitions
                If GetBool("Virtual") Then
                    result.List.Add(Wrap(Of VirtualComponentDefinition)(Child("ComponentDefinition")))
                Else
                    result.List.Add(ModelTools.DefinitionOf(ModelTools.OpenReferenced(Node, GetValue("FileName"))))
                End If
                Return result
            End Get
        End Property
    End Class

End Namespace
