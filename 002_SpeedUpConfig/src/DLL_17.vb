' Records instance IDs for shutdown; registering the same ID twice stores it twice.
Partial Friend Class DLL_17

    Private shutDownList As List(Of Integer)

    Public Sub RegisterForShutdown(instanceID As Integer)
        shutDownList.Add(instanceID)
    End Sub

End Class
