Imports SpeedUp.myLib
Imports SpeedUp.myPdfLib

Public Class LibTests

    <Fact>
    Public Sub Config_WrittenSettingIsReadBackWithBackup()
        Dim cFile As String = TestConfig.NewConfigFile()
        Dim oCfg As New myCfgCls(eDeploy.RunNormal)
        Assert.Equal(cFile, oCfg.FullXmlFileName)
        Assert.False(oCfg.Inv.PdfMode)

        oCfg.Inv.PdfMode = True
        ' The shipped configuration has no JOB_BASIS table: the first setting makes it.
        oCfg.Job.Inv_ExportRoot = "D:\Export"
        oCfg.save()

        ' Saving leaves a backup with the suffix ".001" beside the file.
        Assert.True(File.Exists(cFile & ".001"))
        Dim oNeu As New myCfgCls(eDeploy.RunNormal)
        Assert.True(oNeu.Inv.PdfMode)
        Assert.Equal("D:\Export", oNeu.Job.Inv_ExportRoot)

        ' A read-only file: a message, and the change waits for the next save.
        oNeu.Inv.PdfMode = False
        File.SetAttributes(cFile, FileAttributes.ReadOnly)
        ' Saving to a read-only file shows exactly one message.
        Assert.Single(Dialogs.Answer(AddressOf oNeu.save))
        File.SetAttributes(cFile, FileAttributes.Normal)
        oNeu.save()
        ' A new instance reads the value that the second save wrote.
        Assert.False(New myCfgCls(eDeploy.RunNormal).Inv.PdfMode)

        ' A table the file lacks: a message, then no rows. No library record: the built-in defaults.
        oNeu.Cfg_Table_Del(myCnvCfgCls.Name.Border)
        ' Reading a deleted table shows one message and returns no rows.
        Assert.Single(Dialogs.Answer(Sub() Assert.Empty(oNeu.Cnv.Border)))
        oNeu.Cfg_Table_Del(myBiBoCfgCls.Name.Basis)
        oNeu.Dirty = True
        oNeu.save()
        Assert.Equal("c:\Temp\SpeedUp.Bib0.xml", New myCfgCls(eDeploy.RunNormal).Bib.BibliotheksPfad)
    End Sub

    <Fact>
    Public Sub Evaluator_FileNameTemplateWithFunctionAndVariable()
        Dim oEval As New myEvaluator
        AddHandler oEval.GetVariable, Sub(cName As String, ByRef oValue As Object)
                                          If cName = "iam_name" Then oValue = "Baugruppe1"
                                      End Sub

        ' ucase("bg") gives "BG", then "_", the variable's value "Baugruppe1" and ".pdf" are
        ' appended.
        Assert.Equal("BG_Baugruppe1.pdf", oEval.Eval("ucase(""bg"") + ""_"" + iam_name + "".pdf"""))

        ' The missing closing parenthesis must raise an exception whose message starts with
        ' "Fehler im Ausdruck".
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() oEval.Eval("ucase(""bg"" + iam_name"))
        Assert.StartsWith("Fehler im Ausdruck", ex.Message)
    End Sub

    <Fact>
    Public Sub LicInfo_WithoutLicenceIsNotRegistered()
        Dim oLic As New LicInfo("SpeedUp_Helper.dll", LgSpdUp.Si)
        Assert.False(oLic.RegisterStatus)
        Assert.Equal("", oLic.Frima)
    End Sub

End Class
