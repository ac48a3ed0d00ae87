Imports Inventor
Imports System.IO
Imports System.Reflection

''' <summary>
''' Base of the ribbon buttons: the constructor creates the ButtonDefinition in Inventor's
''' ControlDefinitions and connects its OnExecute event to ButtonDefinition_OnExecute, which runs
''' ExecuteCommand of the derived class.
''' </summary>
Public MustInherit Class myButton

#Region "Var"
    Private ReadOnly _buttonDefinition As ButtonDefinition
#End Region

    Public Sub New(ByVal displayName As String, ByVal internalName As String, ByVal commandType As CommandTypesEnum, ByVal clientId As String,
                   ByVal description As String, ByVal tooltip As String,
                   ByVal standardIconName As String, ByVal largeIconName As String,
                   ByVal buttonDisplayType As ButtonDisplayEnum)

        ' Icons are taken from the resources of this assembly; a name without resource gives no
        ' icon.
        Dim standardIcon As Object = IconLaden(standardIconName)
        Dim largeIcon As Object = IconLaden(largeIconName)

        _buttonDefinition = SpeedUpSrv.InventorApplication.CommandManager.ControlDefinitions.AddButtonDefinition(
                                displayName, internalName, commandType, clientId, description, tooltip,
                                standardIcon, largeIcon, buttonDisplayType)

        ' The handler is overridable, so a click reaches the override of the derived class.
        AddHandler _buttonDefinition.OnExecute, AddressOf ButtonDefinition_OnExecute
    End Sub

    Public ReadOnly Property ButtonDefinition As ButtonDefinition
        Get
            Return _buttonDefinition
        End Get
    End Property

    Protected Overridable Sub ButtonDefinition_OnExecute(ByVal context As NameValueMap)
        ExecuteCommand()
    End Sub

    ''' <summary>
    ''' The command of the button.
    ''' </summary>
    Protected MustOverride Sub ExecuteCommand()

#Region "Icons"
    ''' <summary>
    ''' Looks for an embedded resource of this assembly whose name is iconName or ends with
    ''' "." &amp; iconName, with or without one of the image extensions, and returns it as picture
    ''' for Inventor. Without name or resource the result is Nothing.
    ''' </summary>
    Private Shared Function IconLaden(ByVal iconName As String) As Object
        If String.IsNullOrEmpty(iconName) Then Return Nothing

        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim endungen() As String = {"", ".ico", ".png", ".bmp"}

        For Each resName As String In asm.GetManifestResourceNames()
            For Each endung As String In endungen
                Dim cSuche As String = (iconName & endung).ToLower
                If resName.ToLower = cSuche OrElse resName.ToLower.EndsWith("." & cSuche) Then
                    Using stream As Stream = asm.GetManifestResourceStream(resName)
                        Dim bild As Image
                        If resName.ToLower.EndsWith(".ico") Then
                            bild = New Icon(stream).ToBitmap()
                        Else
                            bild = New Bitmap(stream)
                        End If
                        Return PictureConverter.Convert(bild)
                    End Using
                End If
            Next
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Subclassing AxHost exposes its protected conversion of an Image into the IPictureDisp
    ''' Inventor expects; the private constructor prevents instances.
    ''' </summary>
    Private NotInheritable Class PictureConverter
        Inherits System.Windows.Forms.AxHost

        Private Sub New()
            MyBase.New(Nothing)
        End Sub

        Public Shared Function Convert(ByVal bild As Image) As Object
            Return GetIPictureDispFromPicture(bild)
        End Function
    End Class
#End Region

End Class
