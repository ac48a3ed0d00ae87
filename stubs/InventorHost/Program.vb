' Host example: stands in for the CAD host's part in running the add-in, and no more. It makes the
' stand-in application, creates the add-in by its ProgId, activates it, opens the documents named on
' the command line, runs the commands named there by internal name, saves, and deactivates the add-in.
'   InventorHost [document ...] [/cmd:InternalName ...]
Module Program

    <STAThread>
    Function Main(args As String()) As Integer
        ' The add-in's assembly lies beside the host; loaded, CreateObject finds its class by ProgId.
        Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SpeedUp.dll"))

        Dim oApp As New Inventor.Application()
        Dim oAddIn As Inventor.ApplicationAddInServer = CreateObject("SpeedUp.SpeedUpSrv")
        oAddIn.Activate(New Inventor.ApplicationAddInSite(oApp), True)
        oApp.FinishStartup()

        For Each cArg In args.Where(Function(a) Not a.StartsWith("/cmd:"))
            Console.WriteLine("Öffne " & cArg)
            oApp.Documents.Open(IO.Path.GetFullPath(cArg))
        Next
        For Each cArg In args.Where(Function(a) a.StartsWith("/cmd:"))
            Console.WriteLine("Befehl " & cArg.Substring(5))
            Try
                oApp.CommandManager.ControlDefinitions(cArg.Substring(5)).Execute()
            Catch ex As ArgumentException
                Console.WriteLine("Befehl nicht vorhanden: " & cArg.Substring(5))
            End Try
        Next
        For Each oDoc As Inventor.Document In oApp.Documents
            oDoc.Save()
        Next

        oAddIn.Deactivate()
        oApp.Quit()
        Console.WriteLine("Ende")
        Return 0
    End Function

End Module
