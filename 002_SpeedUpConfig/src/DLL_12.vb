' Collects integer instance IDs into a private list, one entry per registration call.
Imports System.Runtime.CompilerServices
Imports Gurock.SmartInspect
Imports Ionic.Zip
Imports Microsoft.VisualBasic.FileIO

Friend Partial Class DLL_12

    Private shutDownList As List(Of Integer)

    Public Sub RegisterForShutdown(instanceID As Integer)
        ' No duplicate check, so registering an ID twice stores it twice.
        shutDownList.Add(instanceID)
    End Sub

End Class
