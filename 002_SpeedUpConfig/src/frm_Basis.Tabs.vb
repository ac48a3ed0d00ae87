' Stores the settings form's tab values for Inventor commands, PDF/DXF/STEP export, the iPart
' library, conversion and file management, mostly by copying control values into the shared _myCfg
' object. Checkbox handlers write to _myCfg only while _lLoad is False, so values set while it is
' True are not written back. Actions that need Inventor attach to a running instance over COM and
' pass it, with _myCfg, to helpers such as myPdfCls or the form DLL reader. The command list is
' merged into _myCfg and then rebuilt through _myCmdDb and BuildDbCmd, and tb_DisSuche filters
' that grid through a DataView.
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports Inventor
Imports SpeedUp_Config.myLib
Imports SpeedUp_Config.myInvLib
Imports System.Drawing.Drawing2D

Partial Public Class frm_Basis
    Inherits System.Windows.Forms.Form

#Region "Inv Tab"

    ''' <summary>
    ''' Refreshes the stored Inventor command list from the running Inventor. With cb_DeleteList
    ''' checked, the fresh list replaces the stored one. Otherwise, only commands whose column 3
    ''' value is not already stored are appended. For example, stored keys A,B and fresh keys A,B,C
    ''' add only C, and the message reports 1.
    ''' </summary>
    Private Sub ReadAllInvCmds_Click(sender As Object, e As EventArgs) Handles ReadAllInvCmds.Click
        Dim OldListe As ArrayList = _myCfg.Inv.DisAllCmdList
        Dim NewListe As ArrayList = Tools.GetCommandlist()
        Dim MergeList As New ArrayList
        Dim i As Long = 0
        ' Tools.GetCommandlist gives Nothing when no Inventor is reachable. The stored list and
        ' the grid are then left untouched.
        If NewListe Is Nothing Then
            MessageBox.Show("Kein Inventor gefunden !", "Setup Speed Up ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If cb_DeleteList.Checked = False Then
            For Each newRow In NewListe     ' Alle Einträge der neuen Liste prüfen
                Dim isNew As Boolean = False    ' Annahme: Wert ist neu
                For Each oldRow In OldListe     ' Alle Einträge der alten Liste prüfen
                    ' Entries match only on element 3; the other four columns of a matching entry
                    ' are neither compared nor updated.
                    If newRow(3) = oldRow(3) Then
                        isNew = True    ' Wenn der Wert vorhanden ist, das Flag setzen und Schleife verlassen
                        Exit For
                    End If
                Next
                If isNew = False Then   ' Wenn die Flag NICHT gesetzt wurde ....
                    MergeList.Add(New Object() {newRow(0), newRow(1), newRow(2), newRow(3), newRow(4)})        ' dann Eintrag hinzufügen
                    i = i + 1   ' Zähler erhöhen
                End If
            Next
        End If
        ' i equals MergeList.Count, so the message appears only when something was added. The new
        ' commands are added to the stored list.
        If i > 0 Then
            For Each xx In MergeList
                OldListe.Add(New Object() {xx(0), xx(1), xx(2), xx(3), xx(4)})
            Next
            MessageBox.Show(i.ToString() & " neue Befehle hinzugefügt ", "Speedup .. ")
        End If
        ' After a merge, the stored list (now with the new entries) is written back instead of the
        ' fresh list, so commands missing from Inventor are kept.
        If cb_DeleteList.Checked = False Then NewListe = OldListe

        _myCfg.Inv.DisAllCmdList = NewListe
        ' The command table is cleared before BuildDbCmd, so the grid is rebuilt from the updated
        ' list without duplicates.
        _myCmdDb.Clear()
        BuildDbCmd()
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter from the search box. The text is split on ";". Each term must
    ''' match at least one of four columns with LIKE '%term%' (OR inside a term, AND between terms).
    ''' For example, "abc;def" keeps rows where some column contains abc and some column contains
    ''' def.
    ''' </summary>
    Private Sub tb_DisSuche_TextChanged(sender As Object, e As EventArgs) Handles tb_DisSuche.TextChanged
        Try
            Dim selectstring As String = "SELECT * FROM DIS_CMD WHERE "
            Dim sucheingabe() As String
            Dim sucheFelder As New List(Of String)
            sucheFelder.Add("DisplayName")
            sucheFelder.Add("DescriptionText")
            sucheFelder.Add("InternalName")
            sucheFelder.Add("ToolTipText")
            Dim currentSql As String
            ' An empty box gives one empty term, and '%%' then matches every row whose columns are
            ' not null.
            sucheingabe = tb_DisSuche.Text.Split(";")
            currentSql = sucheFelder(0) & " like '%#SUCHE#%'  "
            For i = 1 To sucheFelder.Count - 1
                currentSql = currentSql & " OR " & sucheFelder.Item(i) & " like '%#SUCHE#%' "
            Next
            ' Single quotes are doubled because RowFilter uses them as string delimiters. Without
            ' this, a term like O'Brien would make the filter expression invalid.
            Dim sqlStatement As String = "( " & currentSql.Replace("#SUCHE#", sucheingabe(0).Replace("'", "''")) & " )"
            If sucheingabe.Count > 1 Then
                ' The loop starts again at term 0, which is already in sqlStatement. Repeating it
                ' in an AND does not change the result.
                For Each searchcriteria In sucheingabe
                    sqlStatement = sqlStatement & "and ( " + currentSql.Replace("#SUCHE#", searchcriteria.Replace("'", "''")) + " )"
                Next
            End If

            Dim dv As DataView = Nothing
            ' On the first search DataSource is still a DataTable and is wrapped in a new view.
            ' After that it is the DataView assigned below, the cast throws, and the existing view
            ' is reused.
            Try
                dv = New DataView(CType(db_DisCmd.DataSource, DataTable))
            Catch ex As Exception
                dv = db_DisCmd.DataSource
            End Try
            dv.AllowDelete = False
            dv.AllowEdit = True
            dv.AllowNew = False
            dv.RowFilter = sqlStatement
            db_DisCmd.DataSource = dv
        Catch ex As Exception
            MessageBox.Show("tb_DisSuche " & ex.Message, "Fehler ...")
        End Try
    End Sub

    Private Sub cb_DisCmdDelete_CheckedChanged(sender As Object, e As EventArgs) Handles cb_DisCmdDelete.CheckedChanged
        _myCfg.Inv.DisCmdDel = cb_DisCmdDelete.Checked
    End Sub

    Private Sub PdfIam_CheckedChanged(sender As Object, e As EventArgs) Handles cb_PdfIam.CheckedChanged
        If _lLoad = False Then _myCfg.Inv.PdfIAM = cb_PdfIam.Checked
    End Sub

    Private Sub PdfIdw_CheckedChanged(sender As Object, e As EventArgs) Handles cb_PdfIdw.CheckedChanged
        If _lLoad = False Then _myCfg.Inv.PdfIDW = cb_PdfIdw.Checked
    End Sub

    Private Sub PdfMod_CheckedChanged(sender As Object, e As EventArgs) Handles cb_modPdf.CheckedChanged
        If _lLoad = False Then _myCfg.Inv.PdfMode = cb_modPdf.Checked
    End Sub

    ''' <summary>
    ''' The outer Try only covers attaching to a running Inventor, whose failure means no Inventor
    ''' is open. The inner Try reports errors from the BOM-to-PDF run itself.
    ''' </summary>
    Private Sub BomIDW_Click(sender As Object, e As EventArgs) Handles bt_Main_BomIDW.Click
        Try
            _oApp = Marshal.GetActiveObject("Inventor.Application")
            Try
                Dim myPdfAuto As New myPdfLib.MyPdfCls(_oApp, _myCfg)
                myPdfAuto.Main_BomIDW()
            Catch ex As Exception
                MessageBox.Show("Fehler " & ex.Message)
            End Try
        Catch ex As Exception
            MessageBox.Show("Kein Inventor gefunden")
        End Try
    End Sub

    ''' <summary>
    ''' Same two-level error handling as BomIDW_Click, but runs the assembly BOM routine.
    ''' </summary>
    Private Sub Main_BomIAM_Click(sender As Object, e As EventArgs) Handles bt_Main_BomIAM.Click
        Try
            _oApp = Marshal.GetActiveObject("Inventor.Application")
            Try
                Dim myPdfAuto As New myPdfLib.MyPdfCls(_oApp, _myCfg)
                myPdfAuto.Main_BomIAM()
            Catch ex As Exception
                MessageBox.Show("Fehler " & ex.Message)
            End Try
        Catch ex As Exception
            MessageBox.Show("Kein Inventor gefunden")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the INV_INI_PDF settings section to an INI file chosen by the user. Cancelling the
    ''' dialog writes nothing.
    ''' </summary>
    Private Sub ExPdf2D_Click(sender As Object, e As EventArgs) Handles bt_ExPdf2D.Click
        Dim FileDialog As New SaveFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Export("INV_INI_PDF", FileDialog.FileName)
    End Sub

    Private Sub ExDxf_Click(sender As Object, e As EventArgs) Handles bt_ExDxf.Click
        Dim FileDialog As New SaveFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Export("INV_INI_DXF", FileDialog.FileName)
    End Sub

    Private Sub ExStp_Click(sender As Object, e As EventArgs) Handles bt_ExStp.Click
        Dim FileDialog As New SaveFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Export("INV_INI_STP", FileDialog.FileName)
    End Sub

    ''' <summary>
    ''' After the PDF3D section is exported, the file is opened in Notepad for editing.
    ''' </summary>
    Private Sub ExPdf3D_Click(sender As Object, e As EventArgs) Handles bt_ExPdf3D.Click
        Dim FileDialog As New SaveFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Export("INV_INI_PDF3D", FileDialog.FileName)
        Process.Start("notepad.exe", FileDialog.FileName)
    End Sub

    ''' <summary>
    ''' Reads the INV_INI_PDF section back from a chosen INI file into _myCfg. The other three
    ''' import handlers do the same for DXF, STEP and PDF3D.
    ''' </summary>
    Private Sub bt_ImpPdf2D_Click(sender As Object, e As EventArgs) Handles bt_ImpPdf2D.Click
        Dim FileDialog As New OpenFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog()
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Import("INV_INI_PDF", FileDialog.FileName)
    End Sub

    Private Sub bt_ImpDxf_Click(sender As Object, e As EventArgs) Handles bt_ImpDxf.Click
        Dim FileDialog As New OpenFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog()
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Import("INV_INI_DXF", FileDialog.FileName)
    End Sub

    Private Sub bt_ImpStp_Click(sender As Object, e As EventArgs) Handles bt_ImpStp.Click
        Dim FileDialog As New OpenFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog()
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Import("INV_INI_STP", FileDialog.FileName)
    End Sub

    Private Sub bt_ImpPdf3D_Click(sender As Object, e As EventArgs) Handles bt_ImpPdf3D.Click
        Dim FileDialog As New OpenFileDialog
        FileDialog.SupportMultiDottedExtensions = False
        FileDialog.Filter = "INI Dateien (*.INI)|*.INI"
        FileDialog.FileName = "TempINI"
        Dim ergebnis As DialogResult = FileDialog.ShowDialog()
        If ergebnis <> DialogResult.OK Then Exit Sub
        _myCfg.Ini_Import("INV_INI_PDF3D", FileDialog.FileName)
    End Sub


    ''' <summary>
    ''' The config is written only outside loading, but the visibility of the convert controls
    ''' always follows the checkbox, including during load.
    ''' </summary>
    Private Sub cb_Cnv_CheckedChanged(sender As Object, e As EventArgs) Handles cb_modConvert.CheckedChanged
        If _lLoad = False Then _myCfg.Inv.CnvMode = cb_modConvert.Checked
        PictureBox12.Visible = cb_modConvert.Checked
        bt_CnvSetup.Visible = cb_modConvert.Checked
        GroupBox1.Visible = cb_modConvert.Checked
        GroupBox2.Visible = cb_modConvert.Checked
        GroupBox3.Visible = cb_modConvert.Checked
        GroupBox4.Visible = cb_modConvert.Checked
        GroupBox5.Visible = cb_modConvert.Checked
        GroupBox6.Visible = cb_modConvert.Checked
    End Sub

    Private Sub modForm_CheckedChanged(sender As Object, e As EventArgs) Handles cb_modForm.CheckedChanged
        If _lLoad = False Then _myCfg.Inv.FrmMode = cb_modForm.Checked
    End Sub

    ''' <summary>
    ''' Runs when the text box loses focus, not on click. Typed paths are stored without checking
    ''' that the file exists.
    ''' </summary>
    Private Sub tb_FrmDLL_Click(sender As Object, e As EventArgs) Handles tb_FrmDLL.Leave
        _myCfg.Inv.FrmDLLName = tb_FrmDLL.Text
    End Sub

    Private Sub bt_DllName_Click(sender As Object, e As EventArgs) Handles bt_DllName.Click
        Dim openFileDialog1 As New OpenFileDialog
        openFileDialog1.Filter = "Formular DLL (*.DLL)|*.DLL| All Files(*.*)|*.*"
        openFileDialog1.FilterIndex = 1
        If (openFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK) Then
            tb_FrmDLL.Text = openFileDialog1.FileName
            _myCfg.Inv.FrmDLLName = openFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Errors raised inside CallDll, such as Inventor having no active document, are reported as
    ''' "Kein Dokument gefunden". In both error cases _oApp is reset to Nothing.
    ''' </summary>
    Private Sub bt_TestForm_Click(sender As Object, e As EventArgs) Handles bt_Form_Edit.Click
        Try
            _oApp = Marshal.GetActiveObject("Inventor.Application")
            Try
                CallDll()
            Catch ex As Exception
                _oApp = Nothing
                MessageBox.Show("Kein Dokument gefunden")
            End Try
        Catch ex As Exception
            _oApp = Nothing
            MessageBox.Show("Kein Inventor gefunden")
        End Try
    End Sub

    Private Function CallDll() As Object
        Dim ergebnis As Object = ""
        ' Exceptions are passed on to the caller; a missing DLL returns "". Otherwise the result
        ' is ShowFrmStatus.
        Try
            If Not System.IO.File.Exists(_myCfg.Inv.FrmDLLName) Then
                MessageBox.Show("Formular DLL nicht gefunden !", "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End If
            Dim FrmDll As New AddinDllReader(_myCfg.Inv.FrmDLLName, "toDoClass")
            Dim currentDoc As Document = _oApp.ActiveDocument
            FrmDll.InvProg = _oApp
            FrmDll.InvDoc = currentDoc
            FrmDll.ShowFrm = "EDIT"    ' normaler Anzeigemodus
            ergebnis = FrmDll.ShowFrmStatus
            MsgBox("Rückgabe : " & FrmDll.ShowFrmStatus)
        Catch ex As Exception
            Throw
        End Try
        Return ergebnis
    End Function
#End Region

#Region "Bibo Tab"

    ''' <summary>
    ''' During loading it exits before any work, so the library tab's visibility and Bibo_Init are
    ''' left to the load code.
    ''' </summary>
    Private Sub cb_modiParts_CheckedChanged(sender As Object, e As EventArgs) Handles cb_modiParts.CheckedChanged
        If _lLoad = True Then Exit Sub
        _myCfg.Inv.iPartMode = cb_modiParts.Checked
        tc_Bibo.Visible = cb_modiParts.Checked
        Bibo_Init()
    End Sub

    Private Sub bt_GetPartRoot_Click(sender As Object, e As EventArgs) Handles bt_GetPartRoot.Click
        Dim Dia As New FolderBrowserDialog()
        If Dia.ShowDialog = Windows.Forms.DialogResult.OK Then
            tb_BibliotheksRoot.Text = Dia.SelectedPath
            _myCfg.Bib.BiboRoot = tb_BibliotheksRoot.Text
        End If
    End Sub

    ''' <summary>
    ''' Evaluates the expression in tb_Eval with a new evaluator on each click. Its GetVariable
    ''' event is answered by myInvEval_GetVariable. Failures while preparing the Inventor lookups,
    ''' for example when no document is open, are ignored, so plain expressions still evaluate.
    ''' Evaluation errors appear as the label text.
    ''' </summary>
    Private Sub bt_Eval_Click(sender As Object, e As EventArgs) Handles bt_Eval.Click
        Try
            _myInvEval = New myPdfLib.myEvaluator
            Try
                _oApp = GetInventorApp()
                myPdfLib.myEvalFunctions.GetProperty("", _oApp.ActiveDocument.PropertySets)
                myPdfLib.myEvalFunctions.GetParameterModel("", "V", _oApp.ActiveDocument)
                myPdfLib.myEvalFunctions.GetParameterUser("", "V", _oApp.ActiveDocument)
                myPdfLib.myEvalFunctions.GetParameter("", "V", _oApp.ActiveDocument)
            Catch ex As Exception
            End Try
            lb_EvalErgebnis.Text = _myInvEval.Eval(tb_Eval.Text)
        Catch ex As Exception
            lb_EvalErgebnis.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Answers variable requests from _myInvEval. Names not listed leave myVal unchanged. The
    ''' document-based names read _oApp.ActiveDocument, so they need an open Inventor document. The
    ''' ipart and variante names only return fixed "x-...-x" markers here.
    ''' </summary>
    Private Sub myInvEval_GetVariable(myName As String, ByRef myVal As Object) Handles _myInvEval.GetVariable
        ' Ist ein iPart geöffnet dann stehen die Standard-Variablen von Inventor nicht mehr zur Verfügung
        ' Deshalb hier der Test ob es bereits erzeugte iParts gibt (also iPartFactory aktiv ist)
        Select Case myName
            Case "iam_name"
                myVal = System.IO.Path.GetFileNameWithoutExtension(_oApp.ActiveDocument.FullFileName)
            Case "iam_pfad"
                myVal = System.IO.Path.GetDirectoryName(_oApp.ActiveDocument.FullFileName)
            Case "ipart_name" ' Name des aktuellen iParts -> Erstellung nach dem Insert einer IPart-Zeile
                myVal = "x-ipart_name-x"
            Case "ipart_pfad"  ' Pfad des aktuellen iParts ( Im iPart-Ordner erstellt !)
                myVal = "x-ipart_pfad-x"
            Case "ipart" ' Name der Variante Name der Variante aus der iPart Factory [DAT]
                myVal = "x-ipart-x"
            Case "variante_name" ' Name der aktuellen Variante
                myVal = "x-variante_name-x"
            Case "variante_pfad"
                myVal = "x-variante_pfad-x"
            Case "variante" ' Ziffernteil der aktuellen Variante
                myVal = "x-variante-x"

            Case "root" ' Einstellung Root-Ordner in Gleis 2
                myVal = _myCfg.Bib.BiboRoot

            Case "cpuID" ' Prozessor-ID
                Dim ergebnis As String = String.Empty
                ' Takes the ProcessorId of the first processor instance that WMI returns; later
                ' processors are skipped once a value is set.
                Using mcpu As New ManagementClass("Win32_Processor")
                    Using mCol As ManagementObjectCollection = mcpu.GetInstances()
                        For Each objMOS As ManagementObject In mCol
                            If ergebnis = String.Empty Then
                                ergebnis = objMOS.Properties("ProcessorId").Value.ToString
                            End If
                        Next
                    End Using
                End Using
                myVal = ergebnis
            ' Builds a short time-based code from hex parts without padding. For example, day 12
            ' gives Chr(67) "C" and day 5 gives "5". Month 11 gives "B", hour 14 gives "E" and
            ' minute 5 gives "5", so the length varies with the date and time.
            Case "unique" ' Datum/Zeit als Volumeserial -Nr.
                Dim JahrHex As String = Hex(Today.Year - 1980)
                Dim MonatHex As String = Hex(Today.Month)
                Dim TagHex As String
                If Today.Day > 0 And Today.Day < 10 Then
                    TagHex = Chr(Today.Day + 48)
                Else
                    TagHex = Chr(Today.Day + 55)
                End If
                Dim ZeitHour As String = Hex(Now.Hour)
                Dim ZeitMinute As String = Hex(Now.Minute)
                Dim ZeitSecound As String = Hex(Now.Second)
                myVal = JahrHex & MonatHex & TagHex & ZeitHour & ZeitMinute & ZeitSecound
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' First tries to attach to a running Inventor, then starts a new one from the ProgID. Both
    ''' failures are swallowed, so the result can be Nothing.
    ''' </summary>
    Private Function GetInventorApp() As Inventor.Application
        Dim invApp As Inventor.Application = Nothing
        Try
            invApp = Marshal.GetActiveObject("Inventor.Application")

        Catch ex As Exception
        End Try
        Try
            Dim invAppType As Type
            If invApp Is Nothing Then
                invAppType = Type.GetTypeFromProgID("Inventor.Application")
                invApp = Activator.CreateInstance(invAppType)
            End If
        Catch
        End Try
        Return invApp
    End Function

    ''' <summary>
    ''' Removes one trailing backslash before saving the root. For example, "D:\Lib\" becomes
    ''' "D:\Lib", so the stored root is kept without a trailing separator. Bibo_Init then reloads
    ''' the library view with it.
    ''' </summary>
    Private Sub tb_iPartRoot_Leave(sender As Object, e As EventArgs) Handles tb_BibliotheksRoot.Leave
        If tb_BibliotheksRoot.Text.EndsWith("\") Then
            tb_BibliotheksRoot.Text = tb_BibliotheksRoot.Text.Remove(tb_BibliotheksRoot.Text.Length - 1)
        End If
        _myCfg.Bib.BiboRoot = tb_BibliotheksRoot.Text
        Bibo_Init()
    End Sub

    ''' <summary>
    ''' Changing the library path also re-runs Bibo_Init. The remaining text boxes below only store
    ''' their text.
    ''' </summary>
    Private Sub tb_ConnectInv_Leave(sender As Object, e As EventArgs) Handles tb_BibliotheksPfad.Leave
        _myCfg.Bib.BibliotheksPfad = tb_BibliotheksPfad.Text
        Bibo_Init()
    End Sub
    Private Sub tb_SearchInv_Leave(sender As Object, e As EventArgs) Handles tb_SearchInv.Leave
        _myCfg.Bib.SearchInv = tb_SearchInv.Text
    End Sub

    Private Sub tb_CustomPfad_Leave(sender As Object, e As EventArgs) Handles tb_CustomPfad.Leave
        _myCfg.Bib.DefCustomPfad = tb_CustomPfad.Text
    End Sub

    Private Sub tb_CustomName_Leave(sender As Object, e As EventArgs) Handles tb_CustomName.Leave
        _myCfg.Bib.DefCustomName = tb_CustomName.Text
    End Sub

    Private Sub tb_CustomKopf_Leave(sender As Object, e As EventArgs) Handles tb_CustomKopf.Leave
        _myCfg.Bib.DefCustomKopf = tb_CustomKopf.Text
    End Sub

    Private Sub tb_NormPfad_Leave(sender As Object, e As EventArgs) Handles tb_NormPfad.Leave
        _myCfg.Bib.DefNormPfad = tb_NormPfad.Text
    End Sub

    Private Sub tb_NormName_Leave(sender As Object, e As EventArgs) Handles tb_NormName.Leave
        _myCfg.Bib.DefNormName = tb_NormName.Text
    End Sub

    Private Sub tb_NormKopf_Leave(sender As Object, e As EventArgs) Handles tb_NormKopf.Leave
        _myCfg.Bib.DefNormKopf = tb_NormKopf.Text
    End Sub

    Private Sub tb_BiboKopf_Leave(sender As Object, e As EventArgs) Handles tb_BiboKopf.Leave
        _myCfg.Bib.DefBiboKopf = tb_BiboKopf.Text
    End Sub

#End Region

#Region "Funktionen"

    Private Sub cb_modVaultBrowser_CheckedChanged(sender As Object, e As EventArgs) Handles cb_modVaultBrowser.CheckedChanged
        If _lLoad = False Then _myCfg.Inv.VltMode = cb_modVaultBrowser.Checked
    End Sub

#End Region

#Region "Convert Tab"
    ''' <summary>
    ''' Opens the conversion setup as a modal dialog that works on the same _myCfg object.
    ''' </summary>
    Private Sub bt_Setup_Click(sender As Object, e As EventArgs) Handles bt_CnvSetup.Click
        Dim FormCnvSetup As New frm_CnvSetup(_myCfg)
        FormCnvSetup.ShowDialog()
    End Sub

    ''' <summary>
    ''' The Convert tab buttons hand each file type (ipt, iam, idw) and action straight to the
    ''' _myCnv object.
    ''' </summary>
    Private Sub bt_IptUp_Click(sender As Object, e As EventArgs) Handles bt_IptUp.Click
        _myCnv.IptUp()
    End Sub

    Private Sub bt_IptAdm_Click(sender As Object, e As EventArgs) Handles bt_IptAdm.Click
        _myCnv.IptAdm()
    End Sub

    Private Sub bt_IamAdm_Click(sender As Object, e As EventArgs) Handles bt_IamAdm.Click
        _myCnv.IamAdm()
    End Sub

    Private Sub bt_IamUp_Click(sender As Object, e As EventArgs) Handles bt_IamUp.Click
        _myCnv.IamUp()
    End Sub

    Private Sub bt_IdwAdm_Click(sender As Object, e As EventArgs) Handles bt_IdwAdm.Click
        _myCnv.IdwAdm()
    End Sub

    Private Sub bt_IdwUp_Click(sender As Object, e As EventArgs) Handles bt_IdwUp.Click
        _myCnv.IdwUp()
    End Sub

#End Region

#Region "SaveFrmTab"
    ''' <summary>
    ''' Opens the stamp setup dialog modally with the shared config.
    ''' </summary>
    Private Sub bt_SetupStamp_Click(sender As Object, e As EventArgs) Handles bt_SetupStamp.Click
        Dim FormStampSetup As New frm_SetupStamps(_myCfg)
        FormStampSetup.ShowDialog()
    End Sub

    Private Sub SetupPdfPrint_Click(sender As Object, e As EventArgs) Handles bt_SetupPdfPrint.Click
        Dim FormPdfPrint As New frmSetupPdfPrint(_myCfg)
        FormPdfPrint.ShowDialog()
    End Sub

    ''' <summary>
    ''' The export mode flags below are stored in _myCfg.Pdf and follow the same _lLoad guard as the
    ''' Inv tab checkboxes.
    ''' </summary>
    Private Sub cb_Dxf_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Dxf.CheckedChanged
        If _lLoad = False Then _myCfg.Pdf.DxfMode = cb_Dxf.Checked
    End Sub

    Private Sub cb_Xls_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Xls.CheckedChanged
        If _lLoad = False Then _myCfg.Pdf.XlsMode = cb_Xls.Checked
    End Sub

    Private Sub cb_stp_CheckedChanged(sender As Object, e As EventArgs) Handles cb_stp.CheckedChanged
        If _lLoad = False Then _myCfg.Pdf.StpMode = cb_stp.Checked
    End Sub

    Private Sub cb_PDF3D_CheckedChanged(sender As Object, e As EventArgs) Handles cb_PDF3D.CheckedChanged
        If _lLoad = False Then _myCfg.Pdf.PDF3DMode = cb_PDF3D.Checked
    End Sub

    Private Sub cb_OpenFolder_CheckedChanged(sender As Object, e As EventArgs) Handles cb_OpenFolder.CheckedChanged
        If _lLoad = False Then _myCfg.Pdf.OpenFolder = cb_OpenFolder.Checked
    End Sub

    Private Sub cb_ZuFassen_CheckedChanged(sender As Object, e As EventArgs) Handles cb_ZuFassen.CheckedChanged
        If _lLoad = False Then _myCfg.Pdf.ZusaFassen = cb_ZuFassen.Checked
    End Sub

    ''' <summary>
    ''' The rich-text name templates are saved when the box loses focus, not on each keystroke.
    ''' </summary>
    Private Sub rtb_PdfHeadKopie_Leave(sender As Object, e As EventArgs) Handles rtb_PdfHeadKopie.Leave
        _myCfg.Pdf.PdfHeadNameIDW = rtb_PdfHeadKopie.Text
    End Sub

    Private Sub rtb_PdfRowKopieIDW_Leave(sender As Object, e As EventArgs) Handles rtb_PdfRowKopieIDW.Leave
        _myCfg.Pdf.PdfRowNameIDW = rtb_PdfRowKopieIDW.Text
    End Sub

    Private Sub rtb_PdfRowKopieIAM_Leave(sender As Object, e As EventArgs) Handles rtb_PdfRowKopieIAM.Leave
        _myCfg.Pdf.PdfRowNameIAM = rtb_PdfRowKopieIAM.Text
    End Sub

#End Region

#Region "File Manager"

    Private Sub EditDB_Click(sender As Object, e As EventArgs) Handles bt_EditDB.Click
        Dim FormEditDb As New myLib.xmlEditForm With {
            .Filename = _myCfg.FullXmlFileName
        }
        ' Opens the XML editor on the config file modally. The End statement that follows ends the
        ' whole application as soon as the editor closes.
        FormEditDb.ShowDialog()
        End
    End Sub

#End Region

End Class
