Imports System.Reflection

''' <summary>
''' Loads the customer form DLL and makes an instance of its class of the given name (in any
''' namespace). Every property here hands its value on to the property of the same name of that
''' instance, by reflection.
''' </summary>
Public Class AddinDllReader

#Region "Var"
    Private ReadOnly _dllObj As Object
    Private ReadOnly _dllTyp As Type
#End Region

    Public Sub New(ByVal dllPath As String, ByVal className As String)
        _dllTyp = Assembly.LoadFrom(dllPath).GetTypes().FirstOrDefault(Function(t) t.Name = className)
        If _dllTyp Is Nothing Then
            Throw New Exception("Klasse " & className & " nicht gefunden in " & dllPath)
        End If

        _dllObj = Activator.CreateInstance(_dllTyp)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Path of the form DLL's configuration file.
    ''' </summary>
    Public WriteOnly Property Config As String
        Set(value As String)
            SetWert("Config", value)
        End Set
    End Property

    Public WriteOnly Property InvProg As Inventor.Application
        Set(value As Inventor.Application)
            SetWert("InvProg", value)
        End Set
    End Property

    Public WriteOnly Property InvDoc As Inventor.Document
        Set(value As Inventor.Document)
            SetWert("InvDoc", value)
        End Set
    End Property

    ''' <summary>
    ''' Setting the mode ("EDIT") shows the form of the DLL.
    ''' </summary>
    Public WriteOnly Property ShowFrm As String
        Set(value As String)
            SetWert("ShowFrm", value)
        End Set
    End Property

    ''' <summary>
    ''' Result of the last form ("OK" when the user confirmed it).
    ''' </summary>
    Public ReadOnly Property ShowFrmStatus As String
        Get
            Return GetWert("ShowFrmStatus")
        End Get
    End Property

    ''' <summary>
    ''' Set the name of an information, then read its value.
    ''' </summary>
    Public Property Prop As Object
        Get
            Return GetWert("Prop")
        End Get
        Set(value As Object)
            SetWert("Prop", value)
        End Set
    End Property

    ''' <summary>
    ''' Computers licensed through the form DLL, as "#NAME1#NAME2#".
    ''' </summary>
    Public ReadOnly Property ComputerNamen As Object
        Get
            Return GetWert("ComputerNamen")
        End Get
    End Property

    ''' <summary>
    ''' Set the document to save, then read the document the DLL saved.
    ''' </summary>
    Public Property InvDocSave As Inventor.Document
        Get
            Return GetWert("InvDocSave")
        End Get
        Set(value As Inventor.Document)
            SetWert("InvDocSave", value)
        End Set
    End Property

    Public ReadOnly Property DocNextNumber As String
        Get
            Return GetWert("DocNextNumber")
        End Get
    End Property

    ''' <summary>
    ''' Set the document to open, then read the document the DLL opened.
    ''' </summary>
    Public Property InvDocOpen As Inventor.Document
        Get
            Return GetWert("InvDocOpen")
        End Get
        Set(value As Inventor.Document)
            SetWert("InvDocOpen", value)
        End Set
    End Property
#End Region

#Region "Reflection"
    Private Function GetWert(ByVal cName As String) As Object
        Return Eigenschaft(cName).GetValue(_dllObj, Nothing)
    End Function

    Private Sub SetWert(ByVal cName As String, ByVal value As Object)
        Eigenschaft(cName).SetValue(_dllObj, value, Nothing)
    End Sub

    Private Function Eigenschaft(ByVal cName As String) As PropertyInfo
        Dim oProp As PropertyInfo = _dllTyp.GetProperty(cName)
        If oProp Is Nothing Then
            Throw New Exception("Eigenschaft " & cName & " nicht gefunden in " & _dllTyp.FullName)
        End If
        Return oProp
    End Function
#End Region

End Class
