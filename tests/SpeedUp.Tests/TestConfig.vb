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

    ''' <summary>
    ''' The customer form DLL (stand-in) with its .config, one for the whole test run: the add-in keeps
    ''' the DLL and the readers it made first. It finds the .config by the DLL's name in lower case
    ''' (Windows ignores case), so the whole path is lower case.
    ''' </summary>
    Public Shared ReadOnly FormDll As String = MakeFormDll()

    Private Shared Function MakeFormDll() As String
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "speedupform_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        Dim cDll As String = Path.Combine(cDir, "customerform.dll")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CustomerForm.dll"), cDll)
        File.WriteAllText(Path.Combine(cDir, "customerform.config"),
                          "<?xml version=""1.0""?><configuration><appSettings><add key=""FRM_IDW"" value=""YES""/>" &
                          "<add key=""DRUCKDATUM"" value=""Druckdatum""/></appSettings></configuration>")
        Return cDll
    End Function

    ''' <summary>Full name of a file of the test's Samples folder.</summary>
    Public Shared Function Sample(cName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Samples", cName)
    End Function
End Class
