' Registers an instance ID for shutdown by adding it to shutDownList, with no duplicate check
' here.
Partial Class DLL_12

    Public Sub RegisterForShutdown(ByVal instanceID As Integer)
        shutDownList.Add(instanceID)
    End Sub

End Class
