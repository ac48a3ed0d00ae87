' Stand-in of the customer form DLL (class toDoClass), which the add-in and the setup program load
' from the configured Inv.FrmDLLName and drive by reflection (AddinDllReader). Everything on
' Inventor objects is late-bound.

Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq

Namespace CustomerForm

    ''' <summary>
    ''' Properties read and written by name: Config, InvProg, InvDoc, ShowFrm, ShowFrmStatus, Prop,
    ''' ComputerNamen, DocNextNumber, InvDocSave, InvDocOpen.
    ''' </summary>
    Public Class toDoClass

        ''' <summary>FMTID of Inventor's user-defined property set.</summary>
        Private Const UserDefinedPropertySet As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"

        Private _config As String = Path.ChangeExtension(Assembly.GetExecutingAssembly().Location, ".config")
        Private _showFrm As String = ""
        Private _showFrmStatus As String = ""
        Private _propName As String = ""
        Private _docSave As Object
        Private _docOpen As Object

#Region "Properties"

        ''' <summary>
        ''' Path of the configuration file (appSettings XML); by default the .config file beside
        ''' this DLL.
        ''' </summary>
        Public Property Config As String
            Get
                Return _config
            End Get
            Set(value As String)
                _config = value
            End Set
        End Property

        ''' <summary>The Inventor application.</summary>
        Public Property InvProg As Object

        ''' <summary>The document whose properties ShowFrm edits.</summary>
        Public Property InvDoc As Object

        ''' <summary>
        ''' Setting "EDIT" shows the dialog with the custom properties of InvDoc. OK writes the
        ''' changed values back and sets ShowFrmStatus "OK", Abbrechen sets "ABBRUCH".
        ''' </summary>
        Public Property ShowFrm As String
            Get
                Return _showFrm
            End Get
            Set(value As String)
                _showFrm = value
                If String.Equals(value, "EDIT", StringComparison.OrdinalIgnoreCase) Then
                    _showFrmStatus = EditProperties()
                End If
            End Set
        End Property

        Public ReadOnly Property ShowFrmStatus As String
            Get
                Return _showFrmStatus
            End Get
        End Property

        ''' <summary>
        ''' Set a key name, then read its value from the appSettings of Config ("" when the key is
        ''' missing).
        ''' </summary>
        Public Property Prop As String
            Get
                Return ReadSetting(_propName)
            End Get
            Set(value As String)
                _propName = value
            End Set
        End Property

        ''' <summary>
        ''' Computers licensed through this DLL, as "#NAME1#NAME2#". This stand-in licenses none.
        ''' </summary>
        Public ReadOnly Property ComputerNamen As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Next number of the counter kept in the file NAME.counter beside Config. The file holds
        ''' the last number given out; each read gives the next one (width of leading zeros kept)
        ''' and stores it. Without the file the count starts at 1.
        ''' </summary>
        Public ReadOnly Property DocNextNumber As String
            Get
                Return NextNumber()
            End Get
        End Property

        ''' <summary>
        ''' Set a document to save: one without a file name yet is saved under the next number in
        ''' the workspace folder of InvProg; one with a file name is left as it is. Read: that
        ''' document.
        ''' </summary>
        Public Property InvDocSave As Object
            Get
                Return _docSave
            End Get
            Set(value As Object)
                _docSave = value
                If CStr(value.FullFileName).Length = 0 Then
                    Dim cFolder As String = CStr(InvProg.FileLocations.Workspace)
                    Dim cFile As String = Path.Combine(cFolder, NextNumber() & Extension(value.DocumentType.ToString))
                    value.SaveAs(cFile, False)
                End If
            End Set
        End Property

        ''' <summary>A document to open; read back unchanged.</summary>
        Public Property InvDocOpen As Object
            Get
                Return _docOpen
            End Get
            Set(value As Object)
                _docOpen = value
            End Set
        End Property

#End Region

#Region "Form"

        ''' <summary>
        ''' Shows the custom properties of InvDoc for editing; returns "OK" or "ABBRUCH".
        ''' </summary>
        Private Function EditProperties() As String
            Dim oSet As Object = InvDoc.PropertySets.Item(UserDefinedPropertySet)
            Dim aProps As New List(Of Object)
            For Each oProp As Object In oSet
                aProps.Add(oProp)
            Next
            Using frm As New frmEigenschaften(CStr(InvDoc.DisplayName), aProps)
                If frm.ShowDialog() = DialogResult.OK Then Return "OK"
            End Using
            Return "ABBRUCH"
        End Function

#End Region

#Region "Configuration"

        Private Function ReadSetting(cKey As String) As String
            Dim oXml As XDocument = XDocument.Load(_config)
            For Each oAdd As XElement In oXml.Root.Elements("appSettings").Elements("add")
                If String.Equals(CStr(oAdd.Attribute("key")), cKey, StringComparison.OrdinalIgnoreCase) Then
                    Return If(CStr(oAdd.Attribute("value")), "")
                End If
            Next
            Return ""
        End Function

        Private Function NextNumber() As String
            Dim cCounter As String = Path.Combine(Path.GetDirectoryName(_config),
                                                  Path.GetFileNameWithoutExtension(_config) & ".counter")
            Dim cLast As String = "0"
            If File.Exists(cCounter) Then cLast = File.ReadAllText(cCounter).Trim
            Dim cNext As String = (CLng(cLast) + 1).ToString(New String("0"c, cLast.Length))
            File.WriteAllText(cCounter, cNext)
            Return cNext
        End Function

        ''' <summary>File extension of an Inventor document type (DocumentTypeEnum name).</summary>
        Private Shared Function Extension(cDocumentType As String) As String
            Select Case cDocumentType
                Case "kAssemblyDocumentObject"
                    Return ".iam"
                Case "kDrawingDocumentObject"
                    Return ".idw"
                Case "kPresentationDocumentObject"
                    Return ".ipn"
                Case Else
                    Return ".ipt"
            End Select
        End Function

#End Region

    End Class

End Namespace
