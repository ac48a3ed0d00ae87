Imports System.Data
Imports System.Xml.Serialization
Imports SpeedUp_Config
Imports SpeedUp_Config.myLib

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The setup program behind its licence check, through the shared classes that frm_Basis's
''' handlers call: the configuration (settings, OK's save, INI export/import) and the library
''' database.
''' </summary>
Public Class SetupConfigTests

    ''' <summary>
    ''' A copy of the configuration that ships with the setup program, in a folder of its own, made
    ''' the one the program finds (user value SPEEDUP_2, as frm_BasSetup stores it).
    ''' </summary>
    Private Shared Function NewConfigFile() As String
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpCfgTest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        Dim cFile As String = Path.Combine(cDir, "SpeedUp.SpeedUpCfg")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config", "SpeedUp.SpeedUpCfg"), cFile)
        MyTools.UserValueSave(myCfgCls.RegKeyName, cFile)
        Return cFile
    End Function

    ''' <summary>
    ''' myCfgCls.Ini_Export writes the file and then opens it in notepad.exe, which this machine
    ''' does not have: that last step throws Win32Exception once the file is written.
    ''' </summary>
    Private Shared Sub ExportIni(cfg As myCfgCls, cTabelle As String, cIniFile As String)
        Try
            cfg.Ini_Export(cTabelle, cIniFile)
        Catch ex As System.ComponentModel.Win32Exception
        End Try
    End Sub

    ''' <summary>
    ''' Basis tab settings as the check boxes and text boxes store them (frm_Basis.3.vb), then OK
    ''' (myCfgCls.save): a numbered backup of the old file, the new file read back by a new start.
    ''' A second OK makes the next number; OK without a change writes nothing.
    ''' </summary>
    <Fact>
    Public Sub Ok_SavesSettingsWithNumberedBackup()
        Dim cFile As String = NewConfigFile()
        Dim cOriginal As String = File.ReadAllText(cFile)

        Dim cfg As New myCfgCls(eDeploy.RunNormal)
        Assert.Equal(cFile, cfg.FullXmlFileName)
        cfg.save()
        Assert.False(File.Exists(cFile & ".001"))

        cfg.Inv.ScaMode = True
        cfg.Inv.ScaNam = "Massstab"
        cfg.Inv.PrtNam = "Druckdatum"
        cfg.Pdf.ZusaFassen = True
        Assert.True(cfg.Dirty)
        cfg.save()

        Assert.Equal(cOriginal, File.ReadAllText(cFile & ".001"))
        Dim cfg2 As New myCfgCls(eDeploy.RunNormal)
        Assert.True(cfg2.Inv.ScaMode)
        Assert.Equal("Massstab", cfg2.Inv.ScaNam)
        Assert.Equal("Druckdatum", cfg2.Inv.PrtNam)
        Assert.True(cfg2.Pdf.ZusaFassen)

        cfg2.Inv.ScaMode = False
        cfg2.save()
        Assert.True(File.Exists(cFile & ".002"))
        Assert.False(New myCfgCls(eDeploy.RunNormal).Inv.ScaMode)
        Assert.True(New myCfgCls(eDeploy.RunNormal).Pdf.ZusaFassen)
    End Sub

    ''' <summary>
    ''' PDF tab, INI export then import (frm_Basis.4.vb ExPdf2D_Click/bt_ImpPdf2D_Click): the
    ''' exported file holds the table's lines; importing it after the table was changed restores
    ''' the table, and OK's save keeps it. Each of the four export tables has its own file.
    ''' </summary>
    <Fact>
    Public Sub IniExportThenImport_RestoresTable()
        Dim cFile As String = NewConfigFile()
        Dim cDir As String = Path.GetDirectoryName(cFile)
        Dim cfg As New myCfgCls(eDeploy.RunNormal)
        Dim aPdf As New ArrayList From {"[PDF]", "Vector_Resolution=720", "Sheet_Range=14081"}
        cfg.WriteXmlArray("INV_INI_PDF", aPdf)

        For Each cTab As String In {"INV_INI_PDF", "INV_INI_DXF", "INV_INI_STP", "INV_INI_PDF3D"}
            ExportIni(cfg, cTab, Path.Combine(cDir, cTab & ".INI"))
        Next
        Assert.Equal(aPdf.Cast(Of String).ToArray(), File.ReadAllLines(Path.Combine(cDir, "INV_INI_PDF.INI")))
        Assert.Equal({"[STP]"}, File.ReadAllLines(Path.Combine(cDir, "INV_INI_STP.INI")))

        cfg.WriteXmlArray("INV_INI_PDF", New ArrayList From {"[PDF]", "geändert"})
        cfg.Ini_Import("INV_INI_PDF", Path.Combine(cDir, "INV_INI_PDF.INI"))
        cfg.Ini_Import("INV_INI_STP", Path.Combine(cDir, "INV_INI_STP.INI"))
        Assert.Equal(aPdf.Cast(Of String).ToArray(), cfg.ReadXmlArray1("INV_INI_PDF").Cast(Of String).ToArray())
        cfg.save()

        Dim cfg2 As New myCfgCls(eDeploy.RunNormal)
        Assert.Equal(aPdf.Cast(Of String).ToArray(), cfg2.ReadXmlArray1("INV_INI_PDF").Cast(Of String).ToArray())
        Assert.Equal({"[STP]"}, cfg2.ReadXmlArray1("INV_INI_STP").Cast(Of String).ToArray())
    End Sub

    ''' <summary>
    ''' Library tab: the settings (IPARTS_BASIS through myBiBoCfgCls) and the library database.
    ''' A new database is the form's DefaultXMLFile (bt_BiBoNeu), read as a DataSet (PartFillList);
    ''' a part row as GetInventorFileInfos adds it is written by OK as a serialized DataSet and read
    ''' back by the next start with its types (date, image bytes).
    ''' </summary>
    <Fact>
    Public Sub LibraryDatabase_WrittenAndReadBack()
        Dim cFile As String = NewConfigFile()
        Dim cDir As String = Path.GetDirectoryName(cFile)
        Dim cDb As String = Path.Combine(cDir, "iParts.xml")

        Dim cfg As New myCfgCls(eDeploy.RunNormal)
        cfg.Bib.BibliotheksPfad = cDb
        cfg.Bib.BiboRoot = cDir
        cfg.Bib.DefNormKopf = "Normteil"
        cfg.save()

        Using frm As New frm_Basis
            File.AppendAllText(cfg.Bib.BibliotheksPfad, frm.DefaultXMLFile())
        End Using
        Dim ds As New DataSet
        ds.ReadXml(cDb)
        Assert.Equal(0, ds.Tables(0).Rows.Count)
        Assert.Equal(GetType(Date), ds.Tables(0).Columns("MUTTER_DATE").DataType)
        Assert.Equal(GetType(Byte()), ds.Tables(0).Columns("IMG1").DataType)

        Dim dDatum As New Date(2024, 3, 5, 14, 30, 0)
        Dim aBild As Byte() = {71, 73, 70, 56, 57, 97}
        Dim oRow As DataRow = ds.Tables(0).NewRow
        oRow("MUTTER_NAME") = "Welle.ipt"
        oRow("MUTTER_PFAD") = "\Wellen"
        oRow("ART") = "NORM"
        oRow("MUTTER_DATE") = dDatum
        oRow("IMG1") = aBild
        oRow("KOPF") = cfg.Bib.DefNormKopf
        ds.Tables(0).Rows.Add(oRow)
        Dim writer As New XmlSerializer(GetType(DataSet))
        Using wfile As New FileStream(cfg.Bib.BibliotheksPfad, FileMode.OpenOrCreate)
            writer.Serialize(wfile, ds)
        End Using

        Dim cfg2 As New myCfgCls(eDeploy.RunNormal)
        Assert.Equal(cDb, cfg2.Bib.BibliotheksPfad)
        Assert.Equal(cDir, cfg2.Bib.BiboRoot)
        Dim ds2 As New DataSet
        ds2.ReadXml(cfg2.Bib.BibliotheksPfad)
        Assert.Equal(1, ds2.Tables(0).Rows.Count)
        Dim oBack As DataRow = ds2.Tables(0).Rows(0)
        Assert.Equal("Welle.ipt", oBack("MUTTER_NAME"))
        Assert.Equal("\Wellen", oBack("MUTTER_PFAD"))
        Assert.Equal("Normteil", oBack("KOPF"))
        Assert.Equal(dDatum, CDate(oBack("MUTTER_DATE")))
        Assert.Equal(aBild, CType(oBack("IMG1"), Byte()))
        Assert.True(IsDBNull(oBack("COL01")))
    End Sub

End Class
