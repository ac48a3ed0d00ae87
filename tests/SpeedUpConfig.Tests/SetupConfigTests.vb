Imports System.Data
Imports System.Reflection
Imports SpeedUp_Config
Imports SpeedUp_Config.myLib

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The setup program's jobs right behind its licence check: frm_Basis is
''' built, Prepare and FillTabs run as Load runs them around the check, then its handlers are
''' called as the user's clicks call them and its dialogs answered as the user answers them.
''' OK, Esc and the XML editor end the process (End): a job that reaches them runs in a process of
''' its own (Main) and the test reads the configuration that process left.
''' </summary>
Public Class SetupConfigTests

#Region "Helpers"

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

    ''' <summary>frm_Basis as its Load leaves it when the licence check passes.</summary>
    Private Shared Function Basis() As frm_Basis
        Dim frm As New frm_Basis
        frm.Prepare()
        frm.FillTabs()
        Return frm
    End Function

    ''' <summary>
    ''' A job's process (see Prozess): the configuration named, frm_Basis behind the check, then the
    ''' job's steps, a Sub of this class that ends in the program's own End.
    ''' </summary>
    Public Shared Sub Main(args As String())
        ' Mono's file dialogs start in the desktop folder, which Windows always has.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop, Environment.SpecialFolderOption.DoNotVerify))
        MyTools.UserValueSave(myCfgCls.RegKeyName, args(1))
        GetType(SetupConfigTests).GetMethod(args(0), BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {Basis()})
    End Sub

    ''' <summary>Runs the steps named in a process of its own (registry too) on cFile and waits for its end.</summary>
    Private Shared Sub Prozess(cSchritte As String, cFile As String)
        ' This process keeps its display connection: Xvfb resets when its last client leaves, and a
        ' process connecting during the reset finds no display.
        Application.DoEvents()
        Dim oInfo As New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}""", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SpeedUpConfig.Tests.exe"), cSchritte, cFile)) With {.UseShellExecute = False, .RedirectStandardError = True}
        oInfo.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Path.GetDirectoryName(cFile), "Registry")
        Using oProc = Process.Start(oInfo)
            Dim lEnde = oProc.WaitForExit(60000)
            If Not lEnde Then oProc.Kill()
            Assert.True(lEnde AndAlso oProc.ExitCode = 0, cSchritte & ": " & oProc.StandardError.ReadToEnd())
        End Using
    End Sub

    ''' <summary>Raises the control's event (Click, Leave) as the user's action does.</summary>
    Private Shared Sub Auslösen(oCtl As Control, Optional cEvent As String = "Click")
        GetType(Control).GetMethod("On" & cEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oCtl, {EventArgs.Empty})
    End Sub

    ''' <summary>Text typed into the box, then the box left.</summary>
    Private Shared Sub Eingeben(oBox As TextBox, cText As String)
        oBox.Text = cText
        Auslösen(oBox, "Leave")
    End Sub

    ''' <summary>
    ''' Runs action; the topmost modal dialog it opens is worked when the user sees it: a message box
    ''' confirmed (OK), any other by onForm, on the dialog's own loop. Returns the message boxes'
    ''' texts and onForm's errors.
    ''' </summary>
    Private Shared Function Bedienen(action As Action, Optional onForm As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim done As New HashSet(Of Form)
        Using oTimer As New Timer() With {.Interval = 50}
            AddHandler oTimer.Tick, Sub()
                                        Dim frm = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                        If frm Is Nothing OrElse Not done.Add(frm) Then Exit Sub
                                        Dim oText = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(frm)
                                        If oText IsNot Nothing Then
                                            seen.Add(CStr(oText))
                                            frm.DialogResult = DialogResult.OK
                                            Exit Sub
                                        End If
                                        frm.BeginInvoke(Sub()
                                                            Try
                                                                onForm(frm)
                                                            Catch ex As Exception
                                                                seen.Add(ex.ToString)
                                                                frm.DialogResult = DialogResult.Cancel
                                                            End Try
                                                        End Sub)
                                    End Sub
            oTimer.Start()
            action()
        End Using
        Return seen
    End Function

    ''' <summary>A file dialog answered with that file name, typed in, and its OK button.</summary>
    Private Shared Function Datei(cFile As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = cFile
                   f.AcceptButton.PerformClick()
               End Sub
    End Function

#End Region

#Region "Basis"

    ''' <summary>Basis tab: last save, print date and scale properties, vault browser; then OK.</summary>
    <Fact>
    Public Sub BasisSettingsReachTheFileOnOk()
        Prozess(NameOf(BasisSchritte), NewConfigFile())
        Dim cfg As New myCfgCls(eDeploy.RunNormal)
        Assert.Equal({True, True, True, True}, {cfg.Inv.SavMode, cfg.Inv.PrtMode, cfg.Inv.ScaMode, cfg.Inv.VltMode})
        Assert.Equal({"Gespeichert", "Druckdatum", "Massstab"}, {cfg.Inv.SavNam, cfg.Inv.PrtNam, cfg.Inv.ScaNam})
    End Sub

    Private Shared Sub BasisSchritte(frm As frm_Basis)
        Auslösen(frm.cb_modLstSav)
        Eingeben(frm.tb_LstSav, "Gespeichert")
        Auslösen(frm.cb_modPrtDat)
        Eingeben(frm.tb_PrtDat, "Druckdatum")
        Auslösen(frm.cb_modScale)
        Eingeben(frm.tb_Scale, "Massstab")
        Auslösen(frm.cb_modVaultBrowser)
        Auslösen(frm.bt_Ok)
    End Sub

#End Region

#Region "Disabled commands"

    ''' <summary>
    ''' Disabled commands: switched on, off and on again, one command found by the search and
    ''' ticked, the stored one found and unticked; OK stores only the ticked one (INV_DIS_COMMAND).
    ''' </summary>
    <Fact>
    Public Sub DisabledCommands_TickedOnesStoredOnOk()
        Dim cFile = NewConfigFile()
        Dim cfg As New myCfgCls(eDeploy.RunNormal)
        cfg.Inv.DisAllCmdList = New ArrayList From {New String() {"0", "Neues Teil", "Teil anlegen", "PartNewCmd", "Teil"},
                                                    New String() {"0", "Neue Zeichnung", "Zeichnung anlegen", "DrawingNewCmd", "Zeichnung"}}
        cfg.Inv.DisCmdList = New ArrayList From {"PartNewCmd"}
        cfg.Inv.DisVisibel = True
        cfg.save()

        Prozess(NameOf(BefehleSchritte), cFile)
        Assert.Equal({"DrawingNewCmd"}, New myCfgCls(eDeploy.RunNormal).Inv.DisCmdList.Cast(Of String)())

        ' OK while the list is not shown keeps it.
        Prozess(NameOf(Ok), cFile)
        Assert.Equal({"DrawingNewCmd"}, New myCfgCls(eDeploy.RunNormal).Inv.DisCmdList.Cast(Of String)())
    End Sub

    Private Shared Sub BefehleSchritte(frm As frm_Basis)
        Auslösen(frm.cb_modDisCmd)
        Auslösen(frm.cb_modDisCmd)
        Auslösen(frm.cb_modDisCmd)
        frm.tb_DisSuche.Text = "Zeichnung"
        frm.db_DisCmd.Rows(0).Cells(0).Value = True
        frm.tb_DisSuche.Text = "PartNew"
        frm.db_DisCmd.Rows(0).Cells(0).Value = False
        Auslösen(frm.bt_Ok)
    End Sub

#End Region

#Region "PDF"

    ''' <summary>
    ''' PDF tab: the PDF INI exported, edited and imported, then OK; a printer set changed in its
    ''' form and saved there, then OK, as the only change (so its form must mark the change).
    ''' </summary>
    <Fact>
    Public Sub IniExportImportAndPrinterSet_SavedOnOk()
        Dim cFile = NewConfigFile()
        Prozess(NameOf(Ini), cFile)
        Assert.Equal({"[PDF]", "Vector_Resolution=720"}, New myCfgCls(eDeploy.RunNormal).ReadXmlArray1("INV_INI_PDF").Cast(Of String)())

        cFile = NewConfigFile()
        Prozess(NameOf(Druckersatz), cFile)
        Assert.Equal("A4 quer", New myCfgCls(eDeploy.RunNormal).ReadXmlArray("PDF_PRT_001")(0)(1))
    End Sub

    Private Shared Sub Ini(frm As frm_Basis)
        Dim cIni = Path.Combine(Path.GetDirectoryName(MyTools.UserValueLoad(myCfgCls.RegKeyName, "")), "PDF.INI")
        ' Export opens the written file in notepad.exe, which this machine lacks.
        Bedienen(Sub()
                     Try
                         Auslösen(frm.bt_ExPdf2D)
                     Catch ex As TargetInvocationException When TypeOf ex.InnerException Is ComponentModel.Win32Exception
                     End Try
                 End Sub, Datei(cIni))
        File.AppendAllText(cIni, "Vector_Resolution=720" & vbLf)
        Bedienen(Sub() Auslösen(frm.bt_ImpPdf2D), Datei(cIni))
        Auslösen(frm.bt_Ok)
    End Sub

    Private Shared Sub Druckersatz(frm As frm_Basis)
        Assert.Empty(Bedienen(Sub() Auslösen(frm.bt_SetupPdfPrint), Sub(f)
                                                                         DirectCast(f, frmSetupPdfPrint).tb_Name.Text = "A4 quer"
                                                                         DirectCast(f, frmSetupPdfPrint).bt_Save.PerformClick()
                                                                     End Sub))
        Auslösen(frm.bt_Ok)
    End Sub

#End Region

#Region "Conversion"

    ''' <summary>
    ''' Conversion tab: switched on, its settings form (no Inventor here) gets "komplex" and a
    ''' title block row, OK there, then OK.
    ''' </summary>
    <Fact>
    Public Sub ConversionSettings_SavedOnOk()
        Prozess(NameOf(KonvertierungSchritte), NewConfigFile())
        Dim cfg As New myCfgCls(eDeploy.RunNormal)
        Assert.True(cfg.Cnv.Komplex)
        Assert.Equal({"Titel alt", "Titel neu"}, DirectCast(cfg.Cnv.Title(0), String()))
    End Sub

    Private Shared Sub KonvertierungSchritte(frm As frm_Basis)
        Auslösen(frm.cb_modConvert)
        Assert.Equal({"Kein Inventor gefunden"}, Bedienen(Sub() Auslösen(frm.bt_CnvSetup), Sub(f)
                                                                                                Dim oCnv = DirectCast(f, frm_CnvSetup)
                                                                                                oCnv.cb_ConvKomplex.Checked = True
                                                                                                DirectCast(oCnv.dg_Title.DataSource, DataTable).Rows.Add("Titel alt", "Titel neu")
                                                                                                oCnv.bt_Ok.PerformClick()
                                                                                            End Sub))
        Auslösen(frm.bt_Ok)
    End Sub

#End Region

#Region "Library"

    ''' <summary>
    ''' Library tab on the shipped configuration with a column mapped to a part property: iPart mode
    ''' on, root and a new database, two parts read (on the Inventor stand-in that CreateObject
    ''' makes), one edited, one deleted, Excel export then import, which writes the database.
    ''' </summary>
    <Fact>
    Public Sub LibraryDatabase_ReadEditDeleteExcelRoundTrip()
        Dim cFile = NewConfigFile()
        Dim cRoot = Path.Combine(Path.GetDirectoryName(cFile), "Bibliothek")
        Directory.CreateDirectory(Path.Combine(cRoot, "Wellen"))
        For Each cTeil In {"Buchse.ipt", "Wellen\Welle.ipt"}
            File.WriteAllText(Path.Combine(cRoot, cTeil), "<Document Type=""Part""><PropertySets><PropertySet Name=""Inventor User Defined Properties"" InternalName=""{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"">" &
                              "<Property Name=""Werkstoff"" Value=""S235"" /></PropertySet></PropertySets></Document>")
        Next
        File.WriteAllText(cFile, File.ReadAllText(cFile).Replace("<IPARTS_BASIS />", "<IPARTS_BASIS /><IPARTS_EDT><COL0>COL01</COL0><COL1>Werkstoff</COL1><COL2>80</COL2><COL3>U->Werkstoff</COL3></IPARTS_EDT>"))
        Dim cDb = Path.Combine(Path.GetDirectoryName(cFile), "iParts.xml")

        Dim frm = Basis()
        Dim seen = Bedienen(Sub()
                                Auslösen(frm.cb_modiParts)
                                Eingeben(frm.tb_BibliotheksRoot, cRoot & "\")
                                Eingeben(frm.tb_BibliotheksPfad, cDb)
                                Auslösen(frm.bt_BiBoNeu)
                                Auslösen(frm.bt_ReadiParts)
                                Assert.Equal(2, frm.Edit_DB.Rows.Count)
                                frm.Edit_DB.Rows(0).Cells("KOPF").Value = "Buchse DIN"
                                ' The Del key: Mono's grid deletes without asking, Windows' asks UserDeletingRow first.
                                frm.Edit_DB.Rows(1).Selected = True
                                Dim eDel As New DataGridViewRowCancelEventArgs(frm.Edit_DB.Rows(1))
                                GetType(DataGridView).GetMethod("OnUserDeletingRow", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.Edit_DB, {eDel})
                                If Not eDel.Cancel Then GetType(DataGridView).GetMethod("ProcessDeleteKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.Edit_DB, {Keys.Delete})
                                Auslösen(frm.bt_Export)
                                Auslösen(frm.bt_Import)
                            End Sub)
        Assert.StartsWith("Sind alle Dateien aus dem Vault abgerufen ?", seen(0))
        Assert.Equal({"Alle ausgewählten Einträge löschen ??", "Daten nach Excel exportiert !", "Daten aus Excel übernommen und gespeichert !"}, seen.Skip(1))

        Dim ds As New DataSet
        ds.ReadXml(cDb)
        Dim oRow = ds.Tables(0).Rows.Cast(Of DataRow)().Single()
        Assert.Equal({"Buchse.ipt", "", "Buchse DIN", "S235"}, {oRow("MUTTER_NAME"), oRow("MUTTER_PFAD"), oRow("KOPF"), oRow("COL01")})

        ' A search typed and Enter pressed (OK without leaving the box) is stored too.
        Prozess(NameOf(BibliothekOk), cFile)
        Assert.Equal("KOPF like '%#SUCHE#%'", New myCfgCls(eDeploy.RunNormal).Bib.SearchInv)
    End Sub

    Private Shared Sub BibliothekOk(frm As frm_Basis)
        Auslösen(frm.cb_modiParts)
        Eingeben(frm.tb_BibliotheksPfad, Path.Combine(Path.GetDirectoryName(MyTools.UserValueLoad(myCfgCls.RegKeyName, "")), "iParts.xml"))
        frm.tb_SearchInv.Text = "KOPF like '%#SUCHE#%'"
        Auslösen(frm.bt_Ok)
    End Sub

#End Region

#Region "Configuration"

    ''' <summary>
    ''' Change configuration: the dialog that bt_ChangeEnv opens, given another file and OK, stores
    ''' it as the user value (its handler then ends the process).
    ''' </summary>
    <Fact>
    Public Sub ChangeConfiguration_StoresTheUserValue()
        Dim cNeu = NewConfigFile()
        NewConfigFile()
        Dim oEnv As New frm_BasSetup
        Assert.Empty(Bedienen(Sub() oEnv.ShowDialog(), Sub(f)
                                                            oEnv.tb_Basis.Text = cNeu
                                                            oEnv.bt_Ok.PerformClick()
                                                        End Sub))
        Assert.Equal(DialogResult.OK, oEnv.DialogResult)
        Assert.Equal(cNeu, MyTools.UserValueLoad(myCfgCls.RegKeyName, ""))
    End Sub

#End Region

#Region "XML editor"

    ''' <summary>The XML editor that bt_EditDB opens: a value changed, saved, editor closed.</summary>
    <Fact>
    Public Sub XmlEditor_Saves()
        Prozess(NameOf(XmlEditorSchritte), NewConfigFile())
        Assert.Equal("Wert 1", New myCfgCls(eDeploy.RunNormal).ReadXmlArray1("PDF_ASK")(0))
    End Sub

    Private Shared Sub XmlEditorSchritte(frm As frm_Basis)
        Bedienen(Sub() Auslösen(frm.bt_EditDB), Sub(f)
                                                    Dim oEdit = DirectCast(f, xmlEditForm)
                                                    oEdit.lb_Tabellen.SelectedItem = "PDF_ASK"
                                                    oEdit.dg_Tabelle.Rows(0).Cells(0).Value = "Wert 1"
                                                    oEdit.bt_Speichern.PerformClick()
                                                    oEdit.bt_Schliessen.PerformClick()
                                                End Sub)
    End Sub

#End Region

#Region "OK / Esc"

    ''' <summary>A change then Esc leaves the file as it was; the same change then OK keeps the old file as .001.</summary>
    <Fact>
    Public Sub OkWritesNumberedBackup_EscLeavesFile()
        Dim cFile = NewConfigFile()
        Dim cOriginal = File.ReadAllText(cFile)
        Prozess(NameOf(Esc), cFile)
        Assert.Equal(cOriginal, File.ReadAllText(cFile))
        Assert.False(File.Exists(cFile & ".001"))

        Prozess(NameOf(Ok), cFile)
        Assert.Equal(cOriginal, File.ReadAllText(cFile & ".001"))
        Assert.True(New myCfgCls(eDeploy.RunNormal).Pdf.ZusaFassen)
    End Sub

    Private Shared Sub Esc(frm As frm_Basis)
        Auslösen(frm.cb_ZuFassen)
        Auslösen(frm.bt_Esc)
    End Sub

    Private Shared Sub Ok(frm As frm_Basis)
        Auslösen(frm.cb_ZuFassen)
        Auslösen(frm.bt_Ok)
    End Sub

#End Region

End Class
