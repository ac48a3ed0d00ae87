' Stand-in for the Autodesk Inventor API (namespace Inventor): the occurrences of an assembly. Each is an
' element of the assembly's XML that names the document it places by its file name (absolute, or
' relative to the assembly's folder); a virtual component holds its definition itself:
'   <ComponentDefinition><Occurrences>
'     <ComponentOccurrence Name="Welle:1" FileName="Welle.ipt"/>
'     <ComponentOccurrence Name="Farbe:1" Virtual="true"><ComponentDefinition BOMStructure="kPurchasedBOMStructure"/></ComponentOccurrence>
'   </Occurrences></ComponentDefinition>
' The occurrences inside a subassembly occurrence are proxies (SubOccurrences) that know that parent.
Namespace Inventor

    Public Class ComponentOccurrence
        Inherits XmlObject

        Public Property Name As String
            Get
                Return GetValue("Name")
            End Get
            Set(value As String)
                SetValue("Name", value)
            End Set
        End Property

        Public Overridable ReadOnly Property Type As ObjectTypeEnum
            Get
                Return ObjectTypeEnum.kComponentOccurrenceObject
            End Get
        End Property

        ''' <summary>The definition of the placed document (opened through Documents.Open), or the virtual one.</summary>
        Public ReadOnly Property Definition As ComponentDefinition
            Get
                If GetBool("Virtual") Then Return Wrap(Of VirtualComponentDefinition)(Child("ComponentDefinition"))
                Return ModelTools.DefinitionOf(ModelTools.OpenReferenced(Node, GetValue("FileName")))
            End Get
        End Property

        ''' <summary>True when the placed part is a member of an iPart factory.</summary>
        Public ReadOnly Property IsiPartMember As Boolean
            Get
                Dim def = TryCast(Definition, PartComponentDefinition)
                Return def IsNot Nothing AndAlso def.IsiPartMember
            End Get
        End Property

        ''' <summary>The subassembly occurrence this one is placed in; Nothing for a top-level occurrence.</summary>
        Public Overridable ReadOnly Property ParentOccurrence As ComponentOccurrence
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The occurrences of a subassembly, as proxies in this occurrence.</summary>
        Public ReadOnly Property SubOccurrences As ComponentOccurrencesEnumerator
            Get
                Dim result As New ComponentOccurrencesEnumerator
                Dim def = TryCast(Definition, AssemblyComponentDefinition)
                If def IsNot Nothing Then
                    For Each el In def.Occurrences.Elements()
                        result.List.Add(New ComponentOccurrenceProxy With {.Node = el, .Parent = Me})
                    Next
                End If
                Return result
            End Get
        End Property

        ''' <summary>The definition of the top assembly, which keeps the in-place edit state.</summary>
        Friend Overridable ReadOnly Property TopDefinition As AssemblyComponentDefinition
            Get
                Return Wrap(Of AssemblyComponentDefinition)(DocumentNode.Element("ComponentDefinition"))
            End Get
        End Property

        ''' <summary>Places another document instead (with ReplaceAll every occurrence of the same document beside it).</summary>
        Public Sub Replace(FileName As String, ReplaceAll As Boolean)
            Dim oldFile = ModelTools.ResolvePath(Node, GetValue("FileName"))
            For Each el In Node.Parent.Elements(Node.Name).ToList()
                If el Is Node OrElse (ReplaceAll AndAlso String.Equals(ModelTools.ResolvePath(el, CStr(el.Attribute("FileName"))), oldFile, StringComparison.OrdinalIgnoreCase)) Then
                    el.SetAttributeValue("FileName", FileName)
                    el.SetAttributeValue("Virtual", Nothing)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Enters in-place editing of this occurrence: it becomes the top assembly's ActiveOccurrence and its
        ''' document the application's ActiveEditDocument.
        ''' </summary>
        Public Sub Edit()
            Dim top = TopDefinition
            top.EditStack.Push(top.ActiveOcc)
            SetActiveOccurrence(top, Me)
        End Sub

        ''' <summary>Leaves in-place editing; does nothing when this occurrence is not the active one.</summary>
        Public Sub ExitEdit(ExitTo As ExitTypeEnum)
            Dim top = TopDefinition
            If top.ActiveOcc IsNot Me Then Exit Sub
            If ExitTo = ExitTypeEnum.kExitToPrevious AndAlso top.EditStack.Count > 0 Then
                SetActiveOccurrence(top, top.EditStack.Pop())
            Else ' kExitToTop
                top.EditStack.Clear()
                SetActiveOccurrence(top, Nothing)
            End If
        End Sub

        Private Shared Sub SetActiveOccurrence(top As AssemblyComponentDefinition, occ As ComponentOccurrence)
            top.ActiveOcc = occ
            Application.Current.SetEditDocument(If(occ Is Nothing, Nothing, CType(occ.Definition.Document, Document)))
        End Sub
    End Class

    ''' <summary>An occurrence of a subassembly seen from the assembly above it.</summary>
    Public Class ComponentOccurrenceProxy
        Inherits ComponentOccurrence

        Friend Parent As ComponentOccurrence

        Public Overrides ReadOnly Property Type As ObjectTypeEnum
            Get
                Return ObjectTypeEnum.kComponentOccurrenceProxyObject
            End Get
        End Property

        Public Overrides ReadOnly Property ParentOccurrence As ComponentOccurrence
            Get
                Return Parent
            End Get
        End Property

        Friend Overrides ReadOnly Property TopDefinition As AssemblyComponentDefinition
            Get
                Return Parent.TopDefinition
            End Get
        End Property
    End Class

    Public Class ComponentOccurrences
        Inherits XmlCollection(Of ComponentOccurrence)

        ''' <summary>Places a document (Position, a matrix, is not kept: the stand-in has no geometry).</summary>
        Public Function Add(FullDocumentName As String, Optional Position As Object = Nothing) As ComponentOccurrence
            Dim baseName = IO.Path.GetFileNameWithoutExtension(FullDocumentName)
            Dim occ = AddNew(baseName & ":" & (Elements().Where(Function(e) If(CStr(e.Attribute("Name")), "").StartsWith(baseName & ":")).Count() + 1))
            occ.SetValue("FileName", FullDocumentName)
            Return occ
        End Function
    End Class

    Public Class ComponentOccurrencesEnumerator
        Inherits ListCollection(Of ComponentOccurrence)
    End Class

End Namespace
