Imports System.Reflection

''' <summary>
''' About box. Every text not set by the caller is read from the attributes of AppEntryAssembly
''' (title, description, version, copyright, company). With AppDetailsButton the button "Details"
''' lists the assemblies loaded in the process.
''' </summary>
Public Class frm_AboutBox

#Region "Var"
    ''' <summary>
    ''' The field stays Nothing until set or until AppEntryAssembly is first read; the getter then
    ''' stores the fallback, so every later text comes from the same assembly.
    ''' </summary>
    Private _appEntryAssembly As Assembly
    ''' <summary>
    ''' For each text field, Nothing means "not set" and the getter falls back to an assembly
    ''' attribute. Setting "" therefore shows an empty text, not the default.
    ''' </summary>
    Private _appTitle As String
    Private _appDescription As String
    Private _appVersion As String
    Private _appCopyright As String
    Private _appMoreInfo As String
    Private _appDetailsButton As Boolean = False
#End Region

#Region "Properties"
    ''' <summary>
    ''' Assembly whose attributes give the default texts; without one the entry assembly of the
    ''' process, else this assembly.
    ''' </summary>
    Public Property AppEntryAssembly As Assembly
        Get
            If _appEntryAssembly Is Nothing Then
                ' GetEntryAssembly returns Nothing when the process was started by unmanaged code,
                ' as in a host application loading an add-in; this assembly is used then.
                _appEntryAssembly = Assembly.GetEntryAssembly()
                If _appEntryAssembly Is Nothing Then _appEntryAssembly = Assembly.GetExecutingAssembly()
            End If
            Return _appEntryAssembly
        End Get
        Set(value As Assembly)
            _appEntryAssembly = value
        End Set
    End Property

    Public Property AppTitle As String
        Get
            If _appTitle IsNot Nothing Then Return _appTitle
            ' The title falls back step by step: Title attribute, then Product attribute, then the
            ' assembly's simple name. With an empty Title and Product "X", the title is "X".
            ' AttributWert returns "" for a missing attribute, so .Length cannot fail.
            Dim cTitle As String = AttributWert(Of AssemblyTitleAttribute)(Function(a) a.Title)
            If cTitle.Length = 0 Then cTitle = AttributWert(Of AssemblyProductAttribute)(Function(a) a.Product)
            If cTitle.Length = 0 Then cTitle = AppEntryAssembly.GetName().Name
            Return cTitle
        End Get
        Set(value As String)
            _appTitle = value
        End Set
    End Property

    Public Property AppDescription As String
        Get
            If _appDescription IsNot Nothing Then Return _appDescription
            Return AttributWert(Of AssemblyDescriptionAttribute)(Function(a) a.Description)
        End Get
        Set(value As String)
            _appDescription = value
        End Set
    End Property

    Public Property AppVersion As String
        Get
            If _appVersion IsNot Nothing Then Return _appVersion
            Return "Version " & AppEntryAssembly.GetName().Version.ToString
        End Get
        Set(value As String)
            _appVersion = value
        End Set
    End Property

    Public Property AppCopyright As String
        Get
            If _appCopyright IsNot Nothing Then Return _appCopyright
            Return AttributWert(Of AssemblyCopyrightAttribute)(Function(a) a.Copyright)
        End Get
        Set(value As String)
            _appCopyright = value
        End Set
    End Property

    ''' <summary>
    ''' Further text; web and mail addresses in it can be clicked. Default is the company.
    ''' </summary>
    Public Property AppMoreInfo As String
        Get
            If _appMoreInfo IsNot Nothing Then Return _appMoreInfo
            Return AttributWert(Of AssemblyCompanyAttribute)(Function(a) a.Company)
        End Get
        Set(value As String)
            _appMoreInfo = value
        End Set
    End Property

    Public Property AppDetailsButton As Boolean
        Get
            Return _appDetailsButton
        End Get
        Set(value As Boolean)
            _appDetailsButton = value
        End Set
    End Property
#End Region

    Private Sub frm_AboutBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The texts are read once when the form loads, so properties must be set before the form
        ' is shown; later changes are not displayed.
        Me.Text = "Info über " & AppTitle
        lb_Titel.Text = AppTitle
        lb_Beschreibung.Text = AppDescription
        lb_Version.Text = AppVersion
        lb_Copyright.Text = AppCopyright
        rtb_MoreInfo.Text = AppMoreInfo
        bt_Details.Visible = AppDetailsButton
    End Sub

    Private Sub rtb_MoreInfo_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtb_MoreInfo.LinkClicked
        Try
            ' The link text is handed to the shell, which opens it with the default program; if
            ' that fails, the user gets a message instead of an exception.
            Process.Start(e.LinkText)
        Catch ex As Exception
            MessageBox.Show("Link kann nicht geöffnet werden : " & e.LinkText, "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the list of loaded assemblies below the buttons.
    ''' </summary>
    Private Sub bt_Details_Click(sender As Object, e As EventArgs) Handles bt_Details.Click
        ' Hiding cuts the client area off at the top of tb_Details; showing extends it to its
        ' bottom plus a 12-pixel margin. The list is rebuilt on every show, so assemblies loaded
        ' since then appear.
        If tb_Details.Visible Then
            tb_Details.Visible = False
            bt_Details.Text = "Details >>"
            Me.ClientSize = New Size(Me.ClientSize.Width, tb_Details.Top)
        Else
            tb_Details.Text = AssemblyDetails()
            tb_Details.Visible = True
            bt_Details.Text = "<< Details"
            Me.ClientSize = New Size(Me.ClientSize.Width, tb_Details.Bottom + 12)
        End If
    End Sub

#Region "Helper"
    Private Function AttributWert(Of T As Attribute)(ByVal wert As Func(Of T, String)) As String
        ' A missing attribute gives Nothing, and so does a Nothing value from the selector; both
        ' become "", so callers can test Length.
        Dim oAttr As T = CType(Attribute.GetCustomAttribute(AppEntryAssembly, GetType(T)), T)
        If oAttr Is Nothing Then Return ""
        Return If(wert(oAttr), "")
    End Function

    Private Function AssemblyDetails() As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine(AppEntryAssembly.FullName)
        sb.AppendLine(AppEntryAssembly.Location)
        sb.AppendLine()
        sb.AppendLine("Geladene Assemblies :")
        For Each oAsm As Assembly In AppDomain.CurrentDomain.GetAssemblies().OrderBy(Function(a) a.GetName().Name)
            Dim cOrt As String
            Try
                ' Location throws NotSupportedException for dynamic assemblies, which are listed
                ' as "(dynamisch)".
                cOrt = oAsm.Location
            Catch ex As NotSupportedException
                cOrt = "(dynamisch)"
            End Try
            ' The name is padded to 40 and the version to 16 columns; a longer value pushes the
            ' following columns to the right.
            sb.AppendLine(oAsm.GetName().Name.PadRight(40) & " " & oAsm.GetName().Version.ToString.PadRight(16) & " " & cOrt)
        Next
        Return sb.ToString
    End Function
#End Region

End Class
