' Adds a caller's instance ID to the class's shared shutdown list.
Option Strict On
Option Explicit On

Partial Class DLL_17

    Public Sub RegisterForShutdown(ByVal instanceID As Integer)
        ' No duplicate check happens here, so repeated IDs all reach Add.
        shutDownList.Add(instanceID)

    End Sub

End Class
