' Configuration dialog: it loads the program settings, checks the licence, copies the settings
' into the form's controls, and writes changed controls back on OK. Loading runs Prepare, then the
' licence check, then FillTabs. While _lLoad is set, the CheckedChanged handlers leave the
' configuration alone, so the values placed into the controls are not written straight back. Some
' tabs are set up only when they are selected: the disabled-command list and the Inventor
' connection for conversion. The iPart library tab reads and writes an XML database of its own. OK
' saves and Esc ends without saving; both terminate the program.
Imports SpeedUp_Config.myLib
Imports SpeedUp_Config.myMain
Imports SpeedUp_Config.myT950
Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection
Imports System.Environment
Imports System.Runtime.InteropServices

Imports SpeedUp_Config.myPDF
Imports SpeedUp_Config.myLib.LgSpdUp
Imports SpeedUp_Config.myLib.ClsLog
Imports System.ComponentModel
Imports System.Management
Imports SpeedUp_Config.myCnvLib

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SpeedUpConfig.Tests")>

Partial Public Class frm_Basis
    Inherits System.Windows.Forms.Form

#Region "Disabled Commands + Convert"

    ''' <summary>
    ''' _lLoad is true while FillTabs sets Checked from the configuration, so these handlers only
    ''' write user changes back into _myCfg.Inv.
    ''' </summary>
    Private Sub cb_modLstSav_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_modLstSav.CheckedChanged
        If Not _lLoad Then
            _myCfg.Inv.SavMode = cb_modLstSav.Checked
        End If
    End Sub
    Private Sub cb_modPrtDat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_modPrtDat.CheckedChanged
        If Not _lLoad Then
            _myCfg.Inv.PrtMode = cb_modPrtDat.Checked
        End If
    End Sub


    Private Sub cb_modScale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_modScale.CheckedChanged
        If Not _lLoad Then
            _myCfg.Inv.ScaMode = cb_modScale.Checked
        End If
    End Sub

    ''' <summary>
    ''' The name is stored even when it is empty. Leaving the box empty also turns the mode off,
    ''' both in the configuration and on the checkbox, and unchecking fires
    ''' cb_modLstSav_CheckedChanged, which writes False once more. Checking the box with no name is
    ''' not blocked here.
    ''' </summary>
    Private Sub LstSav_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_LstSav.Leave
        _myCfg.Inv.SavNam = tb_LstSav.Text
        If tb_LstSav.Text.Length = 0 Then
            _myCfg.Inv.SavMode = False
            cb_modLstSav.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule as LstSav_Leave, applied to the print-data name and mode.
    ''' </summary>
    Private Sub tb_PrtDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_PrtDat.Leave
        _myCfg.Inv.PrtNam = tb_PrtDat.Text
        If tb_PrtDat.Text.Length = 0 Then
            _myCfg.Inv.PrtMode = False
            cb_modPrtDat.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule as LstSav_Leave, applied to the scale name and mode.
    ''' </summary>
    Private Sub tb_Scale_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_Scale.Leave
        _myCfg.Inv.ScaNam = tb_Scale.Text
        If tb_Scale.Text.Length = 0 Then
            _myCfg.Inv.ScaMode = False
            cb_modScale.Checked = False
        End If
    End Sub



    ''' <summary>
    ''' What the program needs before the licence check: the configuration and the logging set-up.
    ''' </summary>
    Friend Sub Prepare()
        ' Set here and cleared only at the end of FillTabs, so every control assignment in between
        ' skips the write-back in the handlers.
        _lLoad = True
        _myCfg = New myLib.myCfgCls(eDeploy.RunNormal)

        ' The first configuration object is needed only for the folder of its XML file, where
        ' SpeedUp.sic is looked for.
        Dim cDir As String = Path.GetDirectoryName(_myCfg.FullXmlFileName)

        Si.LoadConfiguration(cDir & "\SpeedUp.sic")    ' kann nach Parameter Ordner auch nur auf NAS liegen
        ' The configuration is built again after Si has loaded the .sic file, and this second
        ' object is the one the rest of the form uses.
        _myCfg = New myLib.myCfgCls(eDeploy.RunNormal)
    End Sub

    Private Sub frm_Base_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lOk As Boolean = False
        Prepare()

        ' In form mode the licence is the list of computer names. The machine name must appear
        ' enclosed in '#'. For example, the list "#PC1#PC2#" matches on machine PC2, but not on
        ' machine PC, because "#PC#" is not a substring.
        If _myCfg.Inv.FrmMode Then  ' Liz. über Formular ???
            Dim cCnp As String = CStr(myButtons.GetComputerNamen(_myCfg))
            If Not IsNothing(cCnp) Then
                If cCnp.Contains("#" & Environment.MachineName & "#") Then
                    lOk = True   ' Pcs
                End If
            End If
        End If

        ' When no listed computer matched, or form mode is off, the licence information is read
        ' through LicInfo instead.
        If Not lOk Then
            _oLic = New myLib.LicInfo("SpeedUp_Helper.dll", Si)
            bt_Register.Visible = Not _oLic.RegisterStatus
            lb_Register.Visible = _oLic.RegisterStatus

            lb_Register.Text = "für Firma : " & _oLic.Frima
            lb_PCNAME.Text = _oLic.PcName & " - Inventor Version : " & _oLic.Version & " - bis : " & _oLic.AblaufDatum

            If Not _oLic.RegisterStatus Then

                ' Kill ends the process right after the message, so FillTabs is never reached
                ' without a registered licence.
                MessageBox.Show("Keine Lizenz gefunden!" & vbNewLine & vbNewLine & "Programm wird beendet !", "Fataler Fehler !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dim namProc = Diagnostics.Process.GetCurrentProcess()
                namProc.Kill()

            End If
        Else
            ' In this branch LicInfo is not created; the labels show the form DLL name and the
            ' local machine instead.
            lb_Register.Text = "Liz. übers Formular : " & _myCfg.Inv.FrmDLLName
            lb_PCNAME.Text = Environment.MachineName
        End If

        FillTabs()
    End Sub

    ''' <summary>
    ''' Everything the program sets up behind the licence check: log entries, status bar and the tabs
    ''' filled from the configuration.
    ''' </summary>
    Friend Sub FillTabs()
        ' The user value WHDL is reset to "0" on every start.
        myTools.UserValueSave("WHDL", "0")

        Dim oNAme = Assembly.GetExecutingAssembly().GetName()
        Dim oLog As New myLib.ClsLog("SpeedUp")
        oLog.Log("App", "Version", oNAme.Version.ToString)
        oLog.Log("App", "Pfad", Assembly.GetExecutingAssembly.Location)

        ' Only assemblies not loaded from the global assembly cache are logged, so framework
        ' assemblies are left out of the DLL list.
        Dim dlls = System.AppDomain.CurrentDomain.GetAssemblies.Where(
            Function(dll1)
                Return Not dll1.GlobalAssemblyCache
            End Function)

        For Each dll2 In dlls
            Dim oDllName = dll2.GetName
            oLog.Log("Dlls", "Dll Name    ", dll2.FullName)
            oLog.Log("Dlls", "Dll Location", dll2.Location)
            oLog.Log("Dlls", "Dll Version ", oDllName.Version.ToString)
        Next

        oLog.Log("User", "Name", Environment.UserName)
        oLog.Log("User", "Pc  ", Environment.MachineName)

        ' The entries collected above are written in one go.
        oLog.WriteLog(Main, Nothing)

        ' A read-only configuration file is flagged in red in the status bar; Ok_Click checks it
        ' again before saving.
        Dim fi = New FileInfo(_myCfg.FullXmlFileName)
        If fi.IsReadOnly Then
            ToolStripStatusLabel1.Text = _myCfg.FullXmlFileName & " schreibgeschützt"
            ToolStripStatusLabel1.BackColor = Color.Red
        Else
            ToolStripStatusLabel1.Text = _myCfg.FullXmlFileName
        End If

        Text = "Setup für SpeedUp - " & oNAme.Version.ToString


        ' _lLoad is still true, so these assignments do not fire write-backs into _myCfg.
        cb_modLstSav.Checked = _myCfg.Inv.SavMode
        tb_LstSav.Text = _myCfg.Inv.SavNam
        cb_modPrtDat.Checked = _myCfg.Inv.PrtMode
        tb_PrtDat.Text = _myCfg.Inv.PrtNam
        cb_modScale.Checked = _myCfg.Inv.ScaMode
        tb_Scale.Text = _myCfg.Inv.ScaNam

        cb_modPdf.Checked = _myCfg.Inv.PdfMode
        cb_PdfIam.Checked = _myCfg.Inv.PdfIAM
        cb_PdfIdw.Checked = _myCfg.Inv.PdfIDW

        rtb_PdfHeadKopie.Text = _myCfg.Pdf.PdfHeadNameIDW

        rtb_PdfRowKopieIDW.Text = _myCfg.Pdf.PdfRowNameIDW
        rtb_PdfRowKopieIAM.Text = _myCfg.Pdf.PdfRowNameIAM

        cb_Dxf.Checked = _myCfg.Pdf.DxfMode
        cb_Xls.Checked = _myCfg.Pdf.XlsMode
        cb_stp.Checked = _myCfg.Pdf.StpMode

        cb_PDF3D.Checked = _myCfg.Pdf.PDF3DMode

        cb_OpenFolder.Checked = _myCfg.Pdf.OpenFolder
        cb_ZuFassen.Checked = _myCfg.Pdf.ZusaFassen

        ' Pages are removed when their visibility flag is off and are not added back in this code.
        ' Their names then never reach tab_Alle_SelectedIndexChanged.
        If Not _myCfg.Inv.CnvVisibel Then tab_Alle.TabPages.Remove(tab_Conv)
        cb_modConvert.Checked = _myCfg.Inv.CnvMode
        If Not _myCfg.Inv.DisVisibel Then tab_Alle.TabPages.Remove(tab_Disable)
        ' The disabled-command controls start hidden. cb_modDisCmd_CheckedChanged shows them once
        ' the box is checked, which first happens when tab_disable is opened.
        db_DisCmd.Visible = False
        tb_DisSuche.Visible = False
        ReadAllInvCmds.Visible = False
        cb_DeleteList.Visible = False
        cb_DisCmdDelete.Visible = False

        If Not _myCfg.Inv.LangVisibel Then tab_Alle.TabPages.Remove(tab_Lang)
        cb_modForm.Checked = _myCfg.Inv.FrmMode
        tb_FrmDLL.Text = _myCfg.Inv.FrmDLLName

        cb_modiParts.Checked = _myCfg.Inv.iPartMode
        tc_Bibo.Visible = _myCfg.Inv.iPartMode

        ' The iPart library tab is filled only when iPart mode is on.
        If _myCfg.Inv.iPartMode Then
            Bibo_Init()
        End If

        cb_modVaultBrowser.Checked = _myCfg.Inv.VltMode

        cb_StampRow.Enabled = False

        ' Cleared last, so from here on the CheckedChanged handlers write changes into the
        ' configuration.
        _lLoad = False
    End Sub

#End Region

#Region "OK / ESC"

    Private Sub frm_Basis_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The command list collected here becomes DisCmdList only when the list is shown, as the
    ''' comment below explains.
    ''' </summary>
    Private Sub Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_Ok.Click
        Dim _DisAllCmdList As New ArrayList

        Try
            ' The ticks are taken over only while the command list is shown (cb_modDisCmd checked,
            ' which fills _myCmdDb); otherwise the stored list stays. Column 0 is the "inaktiv"
            ' flag and column 3 the InternalName; each checked name is taken once, even if it
            ' appears in several rows.
            If cb_modDisCmd.Checked Then
                For Each _DisRow As DataRow In _myCmdDb.Rows
                    If CBool(_DisRow(0)) Then ' Checked
                        If Not _DisAllCmdList.Contains(_DisRow(3).ToString) Then
                            _DisAllCmdList.Add(_DisRow(3).ToString)
                        End If
                    End If
                Next
                _myCfg.Inv.DisCmdList = _DisAllCmdList
            End If

            ' In iPart mode the library fields are taken over before the configuration is saved, and
            ' the library database is written after it.
            If _myCfg.Inv.iPartMode Then

                ' iPartMode is overwritten from the checkbox here. Unchecking it therefore also
                ' skips the library save further down.
                _myCfg.Inv.iPartMode = cb_modiParts.Checked

                _myCfg.Bib.BiboRoot = tb_BibliotheksRoot.Text

                _myCfg.Bib.BibliotheksPfad = tb_BibliotheksPfad.Text
                _myCfg.Bib.SearchInv = tb_SearchInv.Text

                _myCfg.Bib.DefCustomPfad = tb_CustomPfad.Text
                _myCfg.Bib.DefCustomName = tb_CustomName.Text
                _myCfg.Bib.DefCustomKopf = tb_CustomKopf.Text

                _myCfg.Bib.DefNormPfad = tb_NormPfad.Text
                _myCfg.Bib.DefNormName = tb_NormName.Text
                _myCfg.Bib.DefNormKopf = tb_NormKopf.Text

                _myCfg.Bib.DefBiboKopf = tb_BiboKopf.Text

            End If

            ' The configuration is saved only when its file is writable and _myCfg reports
            ' changes. A read-only file just produces a notice.
            Dim myFi As New FileInfo(_myCfg.FullXmlFileName)

            If myFi.IsReadOnly Then
                MessageBox.Show("Die Konfigdatei : " & _myCfg.FullXmlFileName & " ist schreibgeschützt ! " & vbNewLine & vbNewLine & "Änderungen wurden nicht gesichert", "Hinweis ...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If _myCfg.Dirty Then
                    _myCfg.save()
                End If
            End If

            ' iPartMode is tested again after the change above, so the library database is written
            ' only if the box is still checked.
            If _myCfg.Inv.iPartMode Then

                Dim oFi As New FileInfo(_myCfg.Bib.BibliotheksPfad)
                If oFi.IsReadOnly Then
                    MessageBox.Show("Die Bibliotheks DB  :  " & _myCfg.Bib.BibliotheksPfad & " ist schreibgeschützt ! " & vbNewLine & vbNewLine & "Änderungen wurden nicht gesichert", "Hinweis ...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    BibliothekSpeichern()
                End If

            End If

        Catch ex As Exception
            ' After any error message the End statement below still runs, so OK always terminates
            ' the program, saved or not.
            MessageBox.Show("Error in FRM_BASE OK : " & ex.Message, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        End
    End Sub
    ''' <summary>
    ''' Ends the program without calling save on the configuration or the library.
    ''' </summary>
    Private Sub bt_Esc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Esc.Click
        End
    End Sub

#End Region

#Region "tab_Alle"

    Private Sub tab_Alle_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tab_Alle.SelectedIndexChanged

        ' sender is used late-bound, and the tab name is lower-cased, so "tab_Conv" matches
        ' "tab_conv".
        Select Case sender.selectedtab.name.ToString.ToLower
            Case "tab_base"
            Case "tab_disable"
                ' _lInIConv limits this set-up to the first visit of the tab. Checking the box fills
                ' the table through its CheckedChanged handler.
                If Not _lInIConv Then
                    cb_modDisCmd.Checked = _myCfg.Inv.DisMode ' Disable cmds visibel
                    _lInIConv = True
                End If
            Case "tab_pdf"
            Case "tab_conv"
                Try
                    ' Each visit to the conversion tab attaches to a running Inventor instance
                    ' through COM and builds a new myCnv. GetActiveObject throws when no Inventor
                    ' is running, which leads to the message.
                    _oApp = CType(Marshal.GetActiveObject("Inventor.Application"), Inventor.Application)
                    _myCnv = New SpeedUp_Config.myCnvLib.myCnv(_oApp, _myCfg)
                Catch ex As Exception
                    _oApp = Nothing
                    MessageBox.Show("Kein Inventor gefunden")
                End Try
            Case "tab_lang"
            Case "tab_ipart"
        End Select

        Return
    End Sub

#End Region

#Region "iParts"

    ''' <summary>
    ''' All library controls are disabled first and then re-enabled according to the state of the
    ''' database file.
    ''' </summary>
    Sub Bibo_Init()

        lb_Bibo_ReadOnly.BackColor = LinkLabel12.BackColor

        SwitchControls(tc_Bibo, False)

        If _myCfg.Inv.iPartMode Then

            cb_modiParts.Checked = _myCfg.Inv.iPartMode
            If Not cb_modiParts.Checked Then
                tc_Bibo.SelectedIndex = 0
            End If


            bt_Import.Enabled = False

            ' The evaluation box gets its suggestions from MyAutoComplete and starts with that
            ' helper's last value.
            _tbeval = New MyAutoComplete(tb_Eval, True)
            tb_Eval.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            tb_Eval.AutoCompleteSource = AutoCompleteSource.CustomSource

            tb_Eval.Text = _tbeval.LastValue
            tb_SearchInv.Text = _myCfg.Bib.SearchInv

            tb_CustomPfad.Text = _myCfg.Bib.DefCustomPfad
            tb_CustomName.Text = _myCfg.Bib.DefCustomName
            tb_CustomKopf.Text = _myCfg.Bib.DefCustomKopf

            tb_NormPfad.Text = _myCfg.Bib.DefNormPfad
            tb_NormName.Text = _myCfg.Bib.DefNormName
            tb_NormKopf.Text = _myCfg.Bib.DefNormKopf

            tb_BiboKopf.Text = _myCfg.Bib.DefBiboKopf

            tb_BibliotheksPfad.Text = _myCfg.Bib.BibliotheksPfad
            ' With no database file, only the controls needed to create or choose one are enabled;
            ' bt_BiBoNeu creates it.
            If Not File.Exists(tb_BibliotheksPfad.Text) Then
                tb_BibliotheksPfad.BackColor = Color.Orange
                lb_Bibo_ReadOnly.Text = "Datenbank : " & _myCfg.Bib.BibliotheksPfad & " ist nicht vorhanden ! ( neu anlegen ! )"
                lb_Bibo_ReadOnly.BackColor = Color.LightBlue

                tc_Bibo.Enabled = True
                tc_Bibo_Setup.Enabled = True
                GroupBox14.Enabled = True
                tb_BibliotheksPfad.Enabled = True
                bt_BiBoNeu.Enabled = True
                bt_BiBoSelect.Enabled = True
                Label17.Enabled = True
                LinkLabel10.Enabled = True

            Else
                tb_BibliotheksPfad.BackColor = Color.LightGreen
                Try

                    Dim ofi As New FileInfo(_myCfg.Bib.BibliotheksPfad)
                    lb_Bibo_ReadOnly.Text = "Datenbank : " & _myCfg.Bib.BibliotheksPfad
                    ' A read-only database leaves the whole library tab disabled and marks the
                    ' label red.
                    If ofi.IsReadOnly Then
                        lb_Bibo_ReadOnly.Text = "Datenbank : " & _myCfg.Bib.BibliotheksPfad & " ist schreibgeschützt !"
                        lb_Bibo_ReadOnly.BackColor = Color.Red
                        SwitchControls(tc_Bibo, False)
                    Else
                        SwitchControls(tc_Bibo, True)
                    End If

                Catch ex As Exception

                End Try
            End If

            tb_BibliotheksRoot.Text = _myCfg.Bib.BiboRoot
            ' Orange marks a root folder that does not exist and green one that does; no controls
            ' are switched for it.
            If Not Directory.Exists(tb_BibliotheksRoot.Text) Then
                tb_BibliotheksRoot.BackColor = Color.Orange
            Else
                tb_BibliotheksRoot.BackColor = Color.LightGreen
            End If

            ' The column definitions must be read before PartFillList, which uses _myHeadData to
            ' decide which columns to show.
            _myHeadData = _myCfg.ReadXmlArray("IPARTS_EDT")

            PartFillList()

        End If

    End Sub

    ''' <summary>
    ''' Applies the same exception as Bibo_Init: without a database file, the controls for creating
    ''' or selecting one stay enabled.
    ''' </summary>
    Sub SwitchBiboTab(ByVal lWert As Boolean)
        SwitchControls(tc_Bibo, lWert)
        If Not File.Exists(tb_BibliotheksPfad.Text) Then
            tc_Bibo.Enabled = True
            tc_Bibo_Setup.Enabled = True
            GroupBox14.Enabled = True
            tb_BibliotheksPfad.Enabled = True
            bt_BiBoNeu.Enabled = True
            bt_BiBoSelect.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first and sets Enabled on each nested control, not just the
    ''' container. A later call with True therefore re-enables every level. Debug.Print output
    ''' appears only in debug builds.
    ''' </summary>
    Sub SwitchControls(ByVal ctl As Control, ByVal lWert As Boolean)
        Dim i As Integer
        Debug.Print("----")
        For i = 0 To ctl.Controls.Count - 1
            ctl.Controls(i).Enabled = lWert
            Debug.Print(ctl.Controls(i).Name)

            If ctl.Controls(i).Controls.Count > 0 Then      ' gibt es unterelemente ( Panels )
                SwitchControls(ctl.Controls(i), lWert)
            End If

        Next
    End Sub


    Private Sub PartFillList()
        ' Nur die Spalten die im XML File enthalten sind

        Try
            If File.Exists(_myCfg.Bib.BibliotheksPfad) Then
                ' Clear removes the rows but keeps the tables, so a repeated load replaces the
                ' data instead of adding to it.
                _myEditDataSet.Clear()
                _myEditDataSet.ReadXml(_myCfg.Bib.BibliotheksPfad)

                ' Only the first table of the XML file is bound to the grid.
                _myEditDataView.Table = _myEditDataSet.Tables(0)

                Edit_DB.DataSource = _myEditDataView

                ' Every column is hidden first; only those named in _myHeadData are shown again
                ' below.
                For i As Integer = 0 To Edit_DB.Columns.Count - 1
                    Edit_DB.Columns(i).Visible = False
                Next

                For Each EdtCol As DataGridViewColumn In Edit_DB.Columns
                    ' The column bound to IMG1 is cast to an image column so its pictures are
                    ' zoomed to fit the cell.
                    If EdtCol.DataPropertyName = "IMG1" Then
                        Dim imgCol As DataGridViewImageColumn =
                            DirectCast(EdtCol, DataGridViewImageColumn)
                        imgCol.ImageLayout = DataGridViewImageCellLayout.Zoom
                        imgCol.Description = "Normal image layout"
                    End If
                Next

                ' Each entry holds the property name, the header text and the width. If the width
                ' is missing or not numeric, the exception is swallowed and it stays 50. For
                ' example, ("NAME", "Bezeichnung", "x") gives a width of 50.
                For Each cXmlRow As String() In _myHeadData
                    Dim cProperty As String = cXmlRow(0) ' Zeile
                    Dim cKopfTxt As String = cXmlRow(1)  ' Text 1 Zeiler
                    Dim lBreite As Long = 50
                    Try
                        lBreite = CLng(cXmlRow(2))
                    Catch ex As Exception
                    End Try

                    For i As Integer = 0 To Edit_DB.Columns.Count - 1
                        If Edit_DB.Columns(i).DataPropertyName = "ID" Then
                            Edit_DB.Columns(i).Visible = False  ' PK nie anzeigen - load first
                        End If
                        ' Exit For stops at the first column bound to the property, so only that
                        ' column gets the header and width.
                        If Edit_DB.Columns(i).DataPropertyName = cProperty Then
                            Edit_DB.Columns(i).HeaderText = cKopfTxt
                            Edit_DB.Columns(i).Width = CInt(lBreite)
                            Edit_DB.Columns(i).Visible = True
                            Exit For
                        End If
                    Next
                Next

            End If
        Catch ex As Exception
            MessageBox.Show("Fehler in FillPartList " & ex.Message)
        End Try

    End Sub

    Private Sub Edit_DB_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles Edit_DB.UserDeletingRow
        Dim _Cancel As Integer? = Nothing
        Dim lCancel As Boolean = False
        If Not _Cancel.HasValue Then
            _Cancel = Edit_DB.SelectedRows.Count
            ' Choosing Cancel in this dialog keeps the row. The question is raised from the
            ' UserDeletingRow event, which the grid fires for each row being deleted.
            lCancel = (MessageBox.Show("Alle ausgewählten Einträge löschen ??", "Zeile löschen ?", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.Cancel)
        End If
        e.Cancel = lCancel

        Dim lCount As Boolean

        If Edit_DB.SelectedRows.Count <> 1 Then
            Dim index = e.Row.Index

            lCount = index = Edit_DB.SelectedRows.Cast(Of DataGridViewRow).Max(Function(r) r.Index)
        Else
            lCount = True
        End If

        If lCount Then
            _Cancel = Nothing
            lCancel = False
        End If

    End Sub

    ''' <summary>
    ''' Creates the database file with the default XML content only when it does not exist yet.
    ''' Bibo_Init then runs again so the tab is enabled and the list is loaded.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BiBoNeu.Click


        If Not File.Exists(_myCfg.Bib.BibliotheksPfad) Then
            Try
                File.AppendAllText(_myCfg.Bib.BibliotheksPfad, DefaultXMLFile())

                Bibo_Init()

            Catch ex As Exception
                MsgBox("Fehler beim Erstellen der Datenbankdatei : " & _myCfg.Bib.BibliotheksPfad)
            End Try
        End If

    End Sub

#End Region

#Region "DisableCommands"

    ''' <summary>
    ''' DisMode is written only outside loading, but showing or hiding the list always follows the
    ''' checkbox. That includes the first visit to tab_disable, where the box is set from the
    ''' configuration.
    ''' </summary>
    Private Sub cb_modDisCmd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_modDisCmd.CheckedChanged

        If Not _lLoad Then
            _myCfg.Inv.DisMode = cb_modDisCmd.Checked
        End If

        If cb_modDisCmd.Checked Then
            db_DisCmd.Visible = True
            tb_DisSuche.Visible = True
            ReadAllInvCmds.Visible = True
            cb_DeleteList.Visible = True
            cb_DisCmdDelete.Visible = True

            cb_DisCmdDelete.Checked = _myCfg.Inv.DisCmdDel

            ' The table is rebuilt from the configuration each time the box becomes checked, so
            ' unsaved ticks from an earlier display are replaced.
            BuildDbCmd()

        Else
            db_DisCmd.Visible = False
            tb_DisSuche.Visible = False
            ReadAllInvCmds.Visible = False
            cb_DeleteList.Visible = False
            cb_DisCmdDelete.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' Builds one row per entry of DisAllCmdList, using entry indexes 1 to 4. The inaktiv flag is
    ''' true when the entry's internal name at index 3 is in DisCmdList.
    ''' </summary>
    Private Sub BuildDbCmd()
        Dim _myDisCmdList As ArrayList = _myCfg.Inv.DisAllCmdList
        Dim _myDisCmds = _myCfg.Inv.DisCmdList

        Try
            ' Only rows are cleared; the columns are created once and reused on later calls.
            _myCmdDb.Clear()

            If _myCmdDb.Columns.Count = 0 Then
                _myCmdDb.Columns.Add(New DataColumn("inaktiv", GetType(Boolean)))
                _myCmdDb.Columns.Add(New DataColumn("DisplayName"))
                _myCmdDb.Columns.Add(New DataColumn("DescriptionText"))
                _myCmdDb.Columns.Add(New DataColumn("InternalName"))
                _myCmdDb.Columns.Add(New DataColumn("ToolTipText"))
            End If

            For Each oDisCmd In _myDisCmdList
                Dim newRow As DataRow = _myCmdDb.NewRow()
                newRow(0) = DisTruFalse(_myDisCmds, oDisCmd(3)) ' Check
                newRow(1) = oDisCmd(1)
                newRow(2) = oDisCmd(2)
                newRow(3) = oDisCmd(3)
                newRow(4) = oDisCmd(4)
                _myCmdDb.Rows.Add(newRow)
            Next

            db_DisCmd.DataSource = _myCmdDb

            db_DisCmd.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        Catch ex As Exception
            ' Errors are reported and logged, and the grid keeps whatever was bound before.
            ErrorCommon.Checkerror(ex, 0)
            Main.LogException("BuildDbCmd", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Linear, case-sensitive exact comparison. For example, with the list ("A", "B") the search
    ''' "B" returns True and "b" returns False. An empty list returns False.
    ''' </summary>
    Private Function DisTruFalse(ByVal oDisCmds As ArrayList, ByVal cSuche As String) As Boolean
        DisTruFalse = False

        For Each xDisCmd As String In oDisCmds

            If xDisCmd = cSuche Then
                Return True
            End If
        Next

    End Function

#End Region

End Class
