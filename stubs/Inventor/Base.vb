' Stand-in for the Autodesk Inventor API (namespace Inventor): plain classes with the members that the
' add-in and the setup program use, and no CAD logic. Documents are small XML files of the stand-in's own:
' objects that belong to a document keep their state in an element of the document's XML (XmlObject), so
' Document.Save writes everything that the code has set. This file holds the shared base classes.
Imports System.Xml.Linq
Imports System.Runtime.CompilerServices


Namespace Inventor

    ''' <summary>Object whose state is an element of its document's XML.</summary>
    Public Class XmlObject
        Friend Node As XElement

        ''' <summary>The one wrapper object of an element (same element, same object).</summary>
        Friend Shared Function Wrap(Of T As {XmlObject, New})(el As XElement) As T
            If el Is Nothing Then Return Nothing
            Dim o As T = el.Annotation(Of T)()
            If o Is Nothing Then
                o = New T()
                o.Node = el
                el.AddAnnotation(o)
                o.Init()
            End If
            Return o
        End Function

        ''' <summary>Called once after the wrapper was made for its element.</summary>
        Protected Overridable Sub Init()
        End Sub

        Friend Function GetValue(name As String, Optional def As String = "") As String
            Dim a = Node.Attribute(name)
            Return If(a Is Nothing, def, a.Value)
        End Function

        Friend Sub SetValue(name As String, value As Object)
            Node.SetAttributeValue(name, If(value Is Nothing, Nothing, Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)))
        End Sub

        Friend Function GetDouble(name As String, Optional def As Double = 0) As Double
            Dim a = Node.Attribute(name)
            Return If(a Is Nothing, def, Double.Parse(a.Value, Globalization.CultureInfo.InvariantCulture))
        End Function

        Friend Function GetBool(name As String, Optional def As Boolean = False) As Boolean
            Dim a = Node.Attribute(name)
            Return If(a Is Nothing, def, Boolean.Parse(a.Value))
        End Function

        ''' <summary>
        ''' Value of the attribute named after the calling property (enums by name, other values in the
        ''' invariant culture); def when the attribute is missing.
        ''' </summary>
        Friend Function GetProp(Of T)(def As T, <CallerMemberName> Optional name As String = Nothing) As T
            Dim a = Node.Attribute(name)
            If a Is Nothing Then Return def
            If GetType(T).IsEnum Then Return DirectCast([Enum].Parse(GetType(T), a.Value), T)
            Return DirectCast(Convert.ChangeType(a.Value, GetType(T), Globalization.CultureInfo.InvariantCulture), T)
        End Function

        ''' <summary>Stores the value in the attribute named after the calling property.</summary>
        Friend Sub SetProp(value As Object, <CallerMemberName> Optional name As String = Nothing)
            SetValue(name, value)
        End Sub

        ''' <summary>The first child element of that name, made when missing.</summary>
        Friend Function Child(name As String) As XElement
            Dim el = Node.Element(name)
            If el Is Nothing Then
                el = New XElement(name)
                Node.Add(el)
            End If
            Return el
        End Function

        ''' <summary>The document element this object's element belongs to.</summary>
        Friend ReadOnly Property DocumentNode As XElement
            Get
                Return Node.AncestorsAndSelf("Document").FirstOrDefault()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Collection kept in the document's XML: the children of its element named after the item type
    ''' (ElementName). Item takes a 1-based index or a name (the item's Name attribute).
    ''' </summary>
    Public Class XmlCollection(Of T As {XmlObject, New})
        Inherits XmlObject
        Implements IEnumerable

        Protected Overridable ReadOnly Property ElementName As String
            Get
                Return GetType(T).Name
            End Get
        End Property

        Friend Function Elements() As List(Of XElement)
            Return Node.Elements(ElementName).ToList()
        End Function

        Default Public Overridable ReadOnly Property Item(Index As Object) As T
            Get
                Dim els = Elements()
                If TypeOf Index Is String Then
                    Dim el = els.FirstOrDefault(Function(e) String.Equals(CStr(e.Attribute("Name")), CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If el Is Nothing Then Throw New ArgumentException("Element nicht gefunden: " & CStr(Index))
                    Return Wrap(Of T)(el)
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 OrElse i > els.Count Then Throw New ArgumentException("Index außerhalb des Bereichs: " & i)
                Return Wrap(Of T)(els(i - 1))
            End Get
        End Property

        Public Overridable ReadOnly Property Count As Integer
            Get
                Return Elements().Count
            End Get
        End Property

        ''' <summary>Adds a new item element (with a Name attribute when one is given).</summary>
        Friend Function AddNew(Optional name As String = Nothing) As T
            Dim el As New XElement(ElementName)
            If name IsNot Nothing Then el.SetAttributeValue("Name", name)
            Node.Add(el)
            Return Wrap(Of T)(el)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Elements().Select(Function(e) Wrap(Of T)(e)).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>Collection of plain (not persisted) objects: Item takes a 1-based index or a Name.</summary>
    Public Class ListCollection(Of T)
        Implements IEnumerable

        Friend ReadOnly List As New List(Of T)

        Default Public Overridable ReadOnly Property Item(Index As Object) As T
            Get
                If TypeOf Index Is String Then
                    For Each o As T In List
                        If String.Equals(CStr(CallByName(o, "Name", CallType.Get)), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return o
                    Next
                    Throw New ArgumentException("Element nicht gefunden: " & CStr(Index))
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public Overridable ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function
    End Class

End Namespace
