Imports SpeedUp.myLib

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A copy of the shipped configuration in a folder of its own, made the one the programs find
''' (the user value SPEEDUP_2 that frm_BasSetup stores).
''' </summary>
Public NotInheritable Class TestConfig
    Private Sub New()
    End Sub

    Public Shared Function NewConfigFile() As String
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpTest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        Dim cFile As String = Path.Combine(cDir, "SpeedUp.SpeedUpCfg")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config", "SpeedUp.SpeedUpCfg"), cFile)
        MyTools.UserValueSave(myCfgCls.RegKeyName, cFile)
        Return cFile
    End Function

    ''' <summary>Full name of a file of the test's Samples folder.</summary>
    Public Shared Function Sample(cName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Samples", cName)
    End Function
End Class
