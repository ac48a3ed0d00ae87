' Stand-in for the Autodesk Inventor API (namespace Inventor): iProperties. A document keeps them in
'   <PropertySets>
'     <PropertySet Name="Design Tracking Properties" DisplayName="..." InternalName="{32853F0F-...}">
'       <Property Name="Part Number" PropId="5" ValueType="String" Value="4711" Expression="=..."/>
' The four standard sets with their standard properties (names and PropIds of the Inventor API
' reference) are added to every document that lacks them. A value that starts with "=" set through
' Expression is a formula: <Name> parts are replaced by the values of the document's properties.
Imports System.Globalization

Namespace Inventor

    ''' <summary>
    ''' Keeps iProperties as XML elements and rebuilds them into objects on each access. When the
    ''' collection is initialised, each standard set is looked up by its FMTID; a missing set is
    ''' created, and within each set every standard property is matched by PropId and added with its
    ''' default value if absent. Values are stored as invariant-culture attribute text tagged with a
    ''' TypeCode, and they are parsed back from that on each read. Writing a value or expression
    ''' marks both the property and its set Dirty. A formula looks up its `&lt;name&gt;` references
    ''' across all sets through the set's parent. A reference that is unknown, or that names the
    ''' property itself, is left as written.
    ''' </summary>
    Public Class PropertySets
        Inherits XmlCollection(Of PropertySet)

        Friend Const UserDefinedId As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"
        Friend Const DesignTrackingId As String = "{32853F0F-3444-11D1-9E93-0060B03C1CA6}"
        Friend Const SummaryId As String = "{F29F85E0-4FF9-1068-AB91-08002B27B3D9}"
        Friend Const DocSummaryId As String = "{D5CDD502-2E9C-101B-9397-08002B2CF9AE}"

        ''' <summary>Standard set: name, display name, FMTID and its properties (name, PropId, default value).</summary>
        Private Shared ReadOnly Standard As Object()() = {
            New Object() {"Inventor Summary Information", "Summary Information", SummaryId, New Object() {
                "Title", 2, "", "Subject", 3, "", "Author", 4, "", "Keywords", 5, "", "Comments", 6, "",
                "Last Saved By", 8, "", "Revision Number", 9, "", "Thumbnail", 17, Nothing}},
            New Object() {"Inventor Document Summary Information", "Document Summary Information", DocSummaryId, New Object() {
                "Category", 2, "", "Manager", 14, "", "Company", 15, ""}},
            New Object() {"Design Tracking Properties", "Design Tracking Properties", DesignTrackingId, New Object() {
                "Creation Time", 4, Date.MinValue, "Part Number", 5, "", "Project", 7, "", "Cost Center", 9, "",
                "Checked By", 10, "", "Date Checked", 11, Date.MinValue, "Engr Approved By", 12, "",
                "Engr Date Approved", 13, Date.MinValue, "User Status", 17, "", "Material", 20, "",
                "Part Property Revision Id", 21, "", "Catalog Web Link", 23, "", "Part Icon", 28, "",
                "Description", 29, "", "Vendor", 30, "", "Document SubType", 31, "", "Document SubType Name", 32, "",
                "Proxy Refresh Date", 33, Date.MinValue, "Mfg Approved By", 34, "", "Mfg Date Approved", 35, Date.MinValue,
                "Cost", 36, 0.0, "Standard", 37, "", "Design Status", 40, 1, "Designer", 41, "", "Engineer", 42, "",
                "Authority", 43, "", "Parameterized Template", 44, False, "Template Row", 45, "",
                "External Property Revision Id", 46, "", "Standard Revision", 47, "", "Manufacturer", 48, "",
                "Standards Organization", 49, "", "Language", 50, "", "Defer Updates", 51, False,
                "Size Designation", 52, "", "Stock Number", 55, "", "Categories", 56, "", "Weld Material", 57, "",
                "Mass", 58, 0.0, "SurfaceArea", 59, 0.0, "Volume", 60, 0.0, "Density", 61, 0.0, "Valid MassProps", 62, 0,
                "Flat Pattern Width", 63, 0.0, "Flat Pattern Length", 64, 0.0, "Flat Pattern Area", 65, 0.0,
                "Sheet Metal Rule", 66, "", "Last Updated With", 67, "", "Sheet Metal Width", 68, 0.0,
                "Sheet Metal Length", 69, 0.0, "Sheet Metal Area", 70, 0.0, "Material Identifier", 71, "",
                "Appearance", 72, "", "Flat Pattern Defer Update", 73, False}},
            New Object() {"Inventor User Defined Properties", "User Defined Properties", UserDefinedId, New Object() {}}}

        Protected Overrides Sub Init()
            AddStandardSets()
        End Sub

        ''' <summary>Adds the standard sets and standard properties that the document lacks.</summary>
        Friend Sub AddStandardSets()
            For Each std In Standard
                Dim ps As PropertySet = Find(CStr(std(2)))
                If ps Is Nothing Then
                    ps = AddNew(CStr(std(0)))
                    ps.SetValue("DisplayName", std(1))
                    ps.SetValue("InternalName", std(2))
                End If
                Dim props = CType(std(3), Object())
                For i = 0 To props.Length - 1 Step 3
                    If ps.FindById(CInt(props(i + 1))) Is Nothing Then
                        Dim def As Object = props(i + 2)
                        If TypeOf def Is Date AndAlso CStr(props(i)) = "Creation Time" Then def = Date.Now
                        ps.NewProperty(def, CStr(props(i)), CInt(props(i + 1)))
                    End If
                Next
            Next
        End Sub

        ''' <summary>The set with that FMTID (InternalName), Name or DisplayName; Nothing when missing.</summary>
        Friend Function Find(key As String) As PropertySet
            For Each el In Elements()
                For Each att In {"InternalName", "Name", "DisplayName"}
                    If String.Equals(CStr(el.Attribute(att)), key, StringComparison.OrdinalIgnoreCase) Then Return Wrap(Of PropertySet)(el)
                Next
            Next
            Return Nothing
        End Function

        ''' <summary>Index (1-based), FMTID, Name or DisplayName of the set.</summary>
        Default Public Overrides ReadOnly Property Item(Index As Object) As PropertySet
            Get
                If TypeOf Index Is String Then
                    Dim ps = Find(CStr(Index))
                    If ps Is Nothing Then Throw New ArgumentException("PropertySet nicht gefunden: " & CStr(Index))
                    Return ps
                End If
                Return MyBase.Item(Index)
            End Get
        End Property

        ''' <summary>The first property of any set whose Name or DisplayName is that text.</summary>
        Friend Function FindProperty(name As String) As [Property]
            For Each ps As PropertySet In Me
                Dim p = ps.FindByName(name)
                If p IsNot Nothing Then Return p
            Next
            Return Nothing
        End Function
    End Class

    Public Class PropertySet
        Inherits XmlCollection(Of [Property])

        ''' <summary>True after a property of this set changed since the document was opened or saved.</summary>
        Public Property Dirty As Boolean

        Public ReadOnly Property Name As String
            Get
                Return GetValue("Name")
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return GetValue("DisplayName", Name)
            End Get
        End Property

        ''' <summary>The FMTID of the set, e.g. {D5CDD505-2E9C-101B-9397-08002B2CF9AE}.</summary>
        Public ReadOnly Property InternalName As String
            Get
                Return GetValue("InternalName")
            End Get
        End Property

        Public ReadOnly Property Type As ObjectTypeEnum
            Get
                Return ObjectTypeEnum.kPropertySetObject
            End Get
        End Property

        Public ReadOnly Property Parent As PropertySets
            Get
                Return Wrap(Of PropertySets)(Node.Parent)
            End Get
        End Property

        Friend Function FindByName(name As String) As [Property]
            Dim el = Elements().FirstOrDefault(Function(e) String.Equals(CStr(e.Attribute("Name")), name, StringComparison.OrdinalIgnoreCase) OrElse
                                                           String.Equals(CStr(e.Attribute("DisplayName")), name, StringComparison.OrdinalIgnoreCase))
            Return Wrap(Of [Property])(el)
        End Function

        Friend Function FindById(propId As Integer) As [Property]
            Return Wrap(Of [Property])(Elements().FirstOrDefault(Function(e) CInt(e.Attribute("PropId")) = propId))
        End Function

        ''' <summary>Index (1-based), Name or DisplayName of the property.</summary>
        Default Public Overrides ReadOnly Property Item(Index As Object) As [Property]
            Get
                If TypeOf Index Is String Then
                    Dim p = FindByName(CStr(Index))
                    If p Is Nothing Then Throw New ArgumentException("Property nicht gefunden: " & CStr(Index))
                    Return p
                End If
                Return MyBase.Item(Index)
            End Get
        End Property

        Public ReadOnly Property ItemByPropId(PropId As Integer) As [Property]
            Get
                Dim p = FindById(PropId)
                If p Is Nothing Then Throw New ArgumentException("PropId nicht gefunden: " & PropId)
                Return p
            End Get
        End Property

        ''' <summary>Adds a property; without PropId the next free id from 2 on is taken.</summary>
        Public Function Add(PropValue As Object, Optional Name As Object = Nothing, Optional PropId As Object = Nothing) As [Property]
            Dim cName As String = If(TypeOf Name Is String, CStr(Name), "")
            If cName.Length > 0 AndAlso FindByName(cName) IsNot Nothing Then Throw New ArgumentException("Property existiert bereits: " & cName)
            Dim id As Integer
            If PropId Is Nothing OrElse TypeOf PropId Is Reflection.Missing Then
                id = 2
                For Each el In Elements()
                    id = Math.Max(id, CInt(el.Attribute("PropId")) + 1)
                Next
            Else
                id = CInt(PropId)
            End If
            Dirty = True
            Return NewProperty(PropValue, cName, id)
        End Function

        Friend Function NewProperty(value As Object, name As String, propId As Integer) As [Property]
            Dim p = AddNew(name)
            p.SetValue("PropId", propId)
            p.StoreValue(value)
            Return p
        End Function
    End Class

    Public Class [Property]
        Inherits XmlObject

        ''' <summary>True after the property changed since the document was opened or saved.</summary>
        Public Property Dirty As Boolean

        Public ReadOnly Property Name As String
            Get
                Return GetValue("Name")
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return GetValue("DisplayName", Name)
            End Get
        End Property

        Public ReadOnly Property PropId As Integer
            Get
                Return CInt(GetValue("PropId", "0"))
            End Get
        End Property

        Public ReadOnly Property Type As ObjectTypeEnum
            Get
                Return ObjectTypeEnum.kPropertyObject
            End Get
        End Property

        Public ReadOnly Property Parent As PropertySet
            Get
                Return Wrap(Of PropertySet)(Node.Parent)
            End Get
        End Property

        ''' <summary>The value; a formula (Expression "=...") is evaluated on every read.</summary>
        Public Property Value As Object
            Get
                Dim formula = GetValue("Expression", Nothing)
                If formula IsNot Nothing Then Return Evaluate(formula)
                Return StoredValue()
            End Get
            Set(value As Object)
                Node.SetAttributeValue("Expression", Nothing)
                StoreValue(value)
                Changed()
            End Set
        End Property

        ''' <summary>The formula ("=...") of the property; Nothing when the property holds a plain value.</summary>
        Public Property Expression As String
            Get
                Return GetValue("Expression", Nothing)
            End Get
            Set(value As String)
                If value IsNot Nothing AndAlso value.StartsWith("=") Then
                    SetValue("Expression", value)
                    SetValue("ValueType", "String")
                Else
                    Node.SetAttributeValue("Expression", Nothing)
                    StoreValue(ConvertText(value))
                End If
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' Any property can be removed here, standard ones included, whereas Inventor only lets
        ''' custom properties be deleted.
        ''' </summary>
        Public Sub Delete()
            Dim ps = Parent
            Node.Remove()
            ps.Dirty = True
        End Sub

        Private Sub Changed()
            Dirty = True
            Parent.Dirty = True
        End Sub

        Friend Sub StoreValue(value As Object)
            If value Is Nothing Then
                Node.SetAttributeValue("ValueType", Nothing)
                Node.SetAttributeValue("Value", Nothing)
            ElseIf TypeOf value Is Date Then
                SetValue("ValueType", "DateTime")
                SetValue("Value", CDate(value).ToString("o", CultureInfo.InvariantCulture))
            Else
                SetValue("ValueType", Global.System.Type.GetTypeCode(value.GetType()).ToString())
                SetValue("Value", value)
            End If
        End Sub

        Private Function StoredValue() As Object
            Dim text = GetValue("Value", Nothing)
            If text Is Nothing Then Return Nothing
            Dim code As TypeCode = CType([Enum].Parse(GetType(TypeCode), GetValue("ValueType", "String")), TypeCode)
            If code = TypeCode.DateTime Then Return Date.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
            Return Convert.ChangeType(text, code, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Text given as Expression, converted to the type the property holds (as Inventor parses it).</summary>
        Private Function ConvertText(text As String) As Object
            Dim code As TypeCode = CType([Enum].Parse(GetType(TypeCode), GetValue("ValueType", "String")), TypeCode)
            If text Is Nothing OrElse code = TypeCode.String OrElse code = TypeCode.Empty Then Return text
            Try
                Return Convert.ChangeType(text, code, CultureInfo.CurrentCulture)
            Catch ex As FormatException
                Return text
            End Try
        End Function

        ''' <summary>"=&lt;Part Number&gt;-&lt;Revision Number&gt;": each &lt;name&gt; becomes the value of that property.</summary>
        Private Function Evaluate(formula As String) As String
            Dim sets = Parent.Parent
            Return Text.RegularExpressions.Regex.Replace(formula.Substring(1), "<([^<>]+)>",
                Function(m)
                    Dim p = sets.FindProperty(m.Groups(1).Value)
                    If p Is Nothing OrElse p Is Me Then Return m.Value
                    Return Convert.ToString(p.Value, CultureInfo.CurrentCulture)
                End Function)
        End Function
    End Class

End Namespace
