Imports Inventor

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

        ' The add-in has no icon resources: the buttons show their text.
        _buttonDefinition = SpeedUpSrv.InventorApplication.CommandManager.ControlDefinitions.AddButtonDefinition(
                                displayName, internalName, commandType, clientId, description, tooltip,
                                Nothing, Nothing, buttonDisplayType)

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

End Class
