' Stand-in for the Autodesk Inventor API (namespace Inventor): helpers of the model classes (parts and
' assemblies) to reach the document an element belongs to and the documents it references.
Namespace Inventor

    Friend Module ModelTools

        ''' <summary>The open document whose XML holds the element; Nothing for a transient element.</summary>
        Friend Function OwnerDocument(el As XElement) As Document
            Return el.AncestorsAndSelf("Document").FirstOrDefault()?.Annotation(Of Document)()
        End Function

        ''' <summary>A referenced file name made absolute against the folder of the element's document.</summary>
        Friend Function ResolvePath(el As XElement, fileName As String) As String
            Dim owner = OwnerDocument(el)
            Return If(owner Is Nothing, fileName, owner.ResolvePath(If(fileName, "")))
        End Function

        ''' <summary>The document a file name of the element names, opened (without a window) when it is not open yet.</summary>
        Friend Function OpenReferenced(el As XElement, fileName As String) As Document
            Return Application.Current.Documents.Load(ResolvePath(el, fileName))
        End Function

        ''' <summary>The component definition of a part or assembly document.</summary>
        Friend Function DefinitionOf(doc As Document) As ComponentDefinition
            Return CType(doc.ComponentDefinition, ComponentDefinition)
        End Function

        ''' <summary>The document's length unit as text ("mm" when the element belongs to no document).</summary>
        Friend Function DocumentLengthUnits(el As XElement) As String
            Dim doc = OwnerDocument(el)
            If doc Is Nothing Then Return "mm"
            Return ModelUnits.UnitText(doc.UnitsOfMeasure.LengthUnits, el)
        End Function

        ''' <summary>Sets (or adds) the custom iProperty of that name.</summary>
        Friend Sub SetCustomProperty(doc As Document, name As String, value As Object)
            Dim ps = doc.PropertySets.Item(PropertySets.UserDefinedId)
            Dim p = ps.FindByName(name)
            If p Is Nothing Then
                ps.Add(value, name)
            Else
                p.Value = value
            End If
        End Sub
    End Module

End Namespace
