' Stand-in for the Autodesk Inventor API (namespace Inventor): shared helpers of the drawing classes.
' A drawing keeps its styles and layers under <StylesManager>, its definitions under <BorderDefinitions>,
' <TitleBlockDefinitions> and <SketchedSymbolDefinitions>, and its sheets under <Sheets>. An object names
' what it uses by an attribute named after the kind (element name) of the used item:
'   <Balloon BalloonStyle="Positionsnummer (DIN)" Layer="Symbole"/>   <Border BorderDefinition="Rahmen A3"/>
' So InUse/IsReferenced look for such attributes, and renaming an item renames them too.
Imports System.Runtime.CompilerServices

Namespace Inventor

    Friend Module DrawingXml

        ''' <summary>
        ''' Element name of a kind of item: its type name. Classes that stand for a project interface are
        ''' called &lt;interface&gt;Object and keep the interface's name in the XML.
        ''' </summary>
        Friend Function KindName(t As Type) As String
            Return If(t.Name.EndsWith("Object", StringComparison.Ordinal), t.Name.Substring(0, t.Name.Length - 6), t.Name)
        End Function

        ''' <summary>The wrapper of the child element of that name (made when missing).</summary>
        <Extension>
        Friend Function Part(Of T As {XmlObject, New})(o As XmlObject, name As String) As T
            Return XmlObject.Wrap(Of T)(o.Child(name))
        End Function

        ''' <summary>
        ''' The item of kind T that the element (default: o's own) names in its attribute of that kind,
        ''' looked up in o's document; Nothing when it names none or the item is gone.
        ''' </summary>
        <Extension>
        Friend Function GetRef(Of T As {XmlObject, New})(o As XmlObject, Optional el As XElement = Nothing) As T
            Dim kind = KindName(GetType(T))
            Dim name = CStr(If(el, o.Node).Attribute(kind))
            If name Is Nothing Then Return Nothing
            Return XmlObject.Wrap(Of T)(o.DocumentNode.Descendants(kind).FirstOrDefault(Function(e) CStr(e.Attribute("Name")) = name))
        End Function

        ''' <summary>Makes the element (default: o's own) name the item; an item of another document is copied in.</summary>
        <Extension>
        Friend Sub SetRef(Of T As XmlObject)(o As XmlObject, value As T, Optional el As XElement = Nothing)
            Dim target = If(el, o.Node)
            target.SetAttributeValue(KindName(GetType(T)), If(value Is Nothing, Nothing, RefName(o, value)))
        End Sub

        ''' <summary>
        ''' Name of an item given as an object or by name (the host's Variant arguments). An item of another
        ''' document is copied into o's document first, under the same path, unless one of that kind and
        ''' name is there already.
        ''' </summary>
        Friend Function RefName(o As XmlObject, item As Object) As String
            If TypeOf item Is String Then Return CStr(item)
            Dim x = DirectCast(item, XmlObject)
            Dim name = x.GetValue("Name")
            If x.DocumentNode IsNot o.DocumentNode Then
                Dim target = o.DocumentNode
                For Each p In x.Node.Ancestors().TakeWhile(Function(e) e IsNot x.DocumentNode).Reverse()
                    Dim c = target.Element(p.Name)
                    If c Is Nothing Then
                        c = New XElement(p.Name)
                        target.Add(c)
                    End If
                    target = c
                Next
                If Not target.Elements(x.Node.Name).Any(Function(e) CStr(e.Attribute("Name")) = name) Then target.Add(New XElement(x.Node))
            End If
            Return name
        End Function

        ''' <summary>True when anything in o's document names o (an attribute of o's kind holding o's name).</summary>
        <Extension>
        Friend Function IsUsed(o As XmlObject) As Boolean
            Dim kind = o.Node.Name, name = o.GetValue("Name")
            Return o.DocumentNode.Descendants().Any(Function(e) CStr(e.Attribute(kind.LocalName)) = name)
        End Function

        ''' <summary>Gives o a new name and points everything that named it to the new name.</summary>
        <Extension>
        Friend Sub Rename(o As XmlObject, newName As String)
            Dim kind = o.Node.Name.LocalName, old = o.GetValue("Name")
            For Each att In o.DocumentNode.Descendants().Select(Function(e) e.Attribute(kind)).Where(Function(a) a IsNot Nothing AndAlso a.Value = old).ToList()
                att.Value = newName
            Next
            o.SetValue("Name", newName)
        End Sub

        ''' <summary>Removes o from its document; like the host, refuses while anything still uses it.</summary>
        <Extension>
        Friend Sub DeleteUnused(o As XmlObject)
            If o.IsUsed() Then Throw New InvalidOperationException("Wird noch verwendet und kann nicht gelöscht werden: " & o.GetValue("Name"))
            o.Node.Remove()
        End Sub

    End Module

    ''' <summary>
    ''' The six drawing interfaces of 001_SpeedUp/src/Inventor are copies that were embedded from the host's
    ''' interop assembly and carry &lt;TypeIdentifier()&gt;. Compiled here, the stand-in is their home: marked
    ''' as embedded copies, a program referencing the stand-in would look for the host's assembly for them
    ''' (error BC31539). Inside Namespace Inventor this attribute is found before the one of
    ''' System.Runtime.InteropServices, so the interfaces compile as ordinary COM interfaces.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Interface)>
    Friend NotInheritable Class TypeIdentifierAttribute
        Inherits Attribute
    End Class

    ''' <summary>Object on a sheet with a layer and a style of kind TStyle.</summary>
    Public Class DrawingAnnotation(Of TStyle As {Style, New})
        Inherits XmlObject

        Public Overridable Property Layer As Layer
            Get
                Return Me.GetRef(Of Layer)()
            End Get
            Set(value As Layer)
                Me.SetRef(value)
            End Set
        End Property

        Public Property Style As TStyle
            Get
                Return Me.GetRef(Of TStyle)()
            End Get
            Set(value As TStyle)
                Me.SetRef(value)
            End Set
        End Property
    End Class

End Namespace
