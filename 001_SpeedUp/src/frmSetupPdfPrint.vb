' Edits PDF print configurations kept in config tables whose names start with "PDF_PRT_", each
' holding rows of thirteen string fields. The left list (lbSatz) picks a table, the right list
' (lbSet) picks a row within it, and the input controls show that one row. _aPDF_Set holds the
' rows of the open table in memory: NeueMaske fills the controls from it, SaveMaske writes the
' controls back into it, and only Save_Click or a confirmed prompt writes it to the config. While
' code fills controls, _lFormLoad is set so the change handlers neither mark edits nor save rows.
#Region "Option-Import"

#Region "Options"

Option Explicit On

#End Region

#Region "Imports"

Imports SpeedUp.myLib
Imports System.ComponentModel

Imports System.Security.AccessControl

#End Region

#End Region

Public Class frmSetupPdfPrint

#Region "Declarations"

#Region "Enums"

    Private Enum Cfg
        Text

    End Enum

#End Region

#Region "Constants"
    ''' <summary>
    ''' Key under which MyTools stores and restores the window position on load and close.
    ''' </summary>
    Private Const cFrmName As String = "frmSetupPdfPrint"

#End Region

#Region "Fields"

    ''' <summary>
    ''' Index in _aPDF_Set of the row currently shown in the controls; SaveMaske writes the controls
    ''' back to this row before moving it to the new selection.
    ''' </summary>
    Private _nOldIndex    As Integer
    ''' <summary>
    ''' Set by user edits, added or deleted rows and dropped page sizes; checked before leaving the
    ''' table or the form so unsaved work prompts first.
    ''' </summary>
    Private _lChange      As Boolean = False
    ''' <summary>
    ''' True while code is filling controls, so the handlers that fire from those assignments return
    ''' at once instead of saving or flagging a change.
    ''' </summary>
    Private _lFormLoad    As Boolean
    ''' <summary>
    ''' Scratch list reused for each option table read at load; only the first field of each entry
    ''' is shown.
    ''' </summary>
    Private _aDefaults    As New ArrayList
    ''' <summary>
    ''' Names of the PDF_PRT_ tables found in the config, in the order shown in lbSatz.
    ''' </summary>
    Private _aPDF_Sets    As New ArrayList
    ''' <summary>
    ''' Rows of the open table; each element is a String() whose positions 0 to 11 map to the
    ''' controls in the same order in SaveMaske and NeueMaske.
    ''' </summary>
    Private _aPDF_Set     As New ArrayList
    ''' <summary>
    ''' Name of the open table; it is the key passed to WriteXmlArray when saving.
    ''' </summary>
    Private _cPdf_SetNr   As String
    ''' <summary>
    ''' Display name of the open table, edited in tb_SatzName only while row 0 is selected.
    ''' </summary>
    Private _cPdf_SetName As String

    Private ReadOnly _myCfg As myCfgCls
#End Region

#End Region


    ''' <summary>
    ''' Keeps the caller's config object; every read and write of tables in this form goes through
    ''' it.
    ''' </summary>
    Public Sub New(ByRef myCfg As myCfgCls)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _myCfg = myCfg
    End Sub

    ''' <summary>
    ''' Builds the whole form from the config; Del_Satz_Click calls it again to rebuild after a
    ''' table is removed. _lFormLoad stays True until NeueMaske clears it at the end, so setting
    ''' list selections here does not trigger saving.
    ''' </summary>
    Private Sub SetupPdfPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyTools.PositionLoad(Me, cFrmName)

        _lFormLoad = True

        '## Drucker in die ComboBox einlesen
        '## --------------------------------
        cb_Printer.Items.Clear()
        For Each cPrinter As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            cb_Printer.Items.Add(cPrinter)
        Next
        ' With no printer installed the list stays empty and nothing is selected.
        If cb_Printer.Items.Count > 0 Then cb_Printer.SelectedIndex = 0


        '## Einstellungen
        '## -------------
        ' Color, Qualität, Oriantation, collate, duplex, fit, orientation

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_COLOR.ToString)
        ' Each option table below yields one combo; every entry is cast to String() and only its
        ' first field becomes a list item.
        cb_Color.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cColor() As String = CType(_aDefaults(i), String())
            cb_Color.Items.Add(cColor(0))
        Next

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_SHEET.ToString)
        cb_Sheet.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cSheet() As String = CType(_aDefaults(i), String())
            cb_Sheet.Items.Add(cSheet(0))
        Next

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_DUPLEX.ToString)
        cb_Duplex.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cDuplex() As String = CType(_aDefaults(i), String())
            cb_Duplex.Items.Add(cDuplex(0))
        Next

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_FIT.ToString)
        cb_Fit.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cFit() As String = CType(_aDefaults(i), String())
            cb_Fit.Items.Add(cFit(0))
        Next

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_ORIANTATION.ToString)
        cb_Orinatation.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cOri() As String = CType(_aDefaults(i), String())
            cb_Orinatation.Items.Add(cOri(0))
        Next

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_ROTATION.ToString)
        cb_Rotate.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cRot() As String = CType(_aDefaults(i), String())
            cb_Rotate.Items.Add(cRot(0))
        Next

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_COLLATE.ToString)
        cb_Collate.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cColl() As String = CType(_aDefaults(i), String())
            cb_Collate.Items.Add(cColl(0))
        Next

        _aDefaults = _myCfg.ReadXmlArray(myPdfLib.Pdf.PDF_QUALITY.ToString)
        cb_Quality.Items.Clear()
        For i As Integer = 0 To _aDefaults.Count - 1
            Dim cQua() As String = CType(_aDefaults(i), String())
            cb_Quality.Items.Add(cQua(0))
        Next

        '## PDF Einstellungen
        '## ------------------
        _aPDF_Sets = _myCfg.Cfg_Tables_Get("PDF_PRT_")

        ' One entry per PDF_PRT_ table; selecting index 0 here does not load anything, because
        ' _lFormLoad is still True.
        lbSatz.Items.Clear()
        For i As Integer = 0 To _aPDF_Sets.Count - 1
            lbSatz.Items.Add(_aPDF_Sets(i))
        Next
        lbSatz.SelectedIndex = 0

        '## Daten auslesen
        '-----------------------------------
        _aPDF_Set = _myCfg.ReadXmlArray(CStr(_aPDF_Sets(0)))
        ' Opens the first table; NeueMaske also clears _lFormLoad, after which user changes count.
        NeueMaske(CStr(_aPDF_Sets(0)))

        ' The first table is selected, so there is nothing to step back to.
        bt_PdfPrtSet_Back.Enabled = False

        '-----------
        ToolStripStatusLabel1.Text = _myCfg.FullXmlFileName
    End Sub

    ''' <summary>
    ''' Opens the XML editor modally and frees it once the dialog closes.
    ''' </summary>
    Private Sub db_Click(sender As Object, e As EventArgs) Handles bt_Db.Click

        Dim xmlEdit As New xmlEditForm
        xmlEdit.ShowDialog()
        xmlEdit.Dispose()


    End Sub

    ''' <summary>
    ''' Switching rows stores the outgoing row's controls into _aPDF_Set and loads the incoming row.
    ''' </summary>
    Private Sub lbSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSet.SelectedValueChanged

        SaveMaske()

    End Sub

    ''' <summary>
    ''' Stores the controls into the current row, marks the config dirty and writes the whole open
    ''' table under its name; the form is only hidden, so the instance and its state stay alive.
    ''' </summary>
    Private Sub Save_Click(sender As Object, e As EventArgs) Handles bt_Save.Click

        SaveMaske()

        _myCfg._Dirty = True
        _myCfg.WriteXmlArray(_cPdf_SetNr, _aPDF_Set)

        Hide()
    End Sub

    ''' <summary>
    ''' Saves the displayed row and then shows the newly selected one. Does nothing while code is
    ''' filling controls.
    ''' </summary>
    Private Sub SaveMaske()

        If _lFormLoad Then Exit Sub

        ' Thirteen elements, indices 0 to 12, matching the thirteen columns of a table.
        Dim Str(12) As String

        Str(0) = tb_Set.Text
        Str(1) = tb_Name.Text
        Str(2) = tb_MediaBox.Text
        Str(3) = cb_Printer.Text
        Str(4) = cb_Sheet.Text
        Str(5) = cb_Color.Text
        Str(6) = cb_Quality.Text
        Str(7) = cb_Orinatation.Text
        Str(8) = cb_Collate.Text
        Str(9) = cb_Duplex.Text
        Str(10) = cb_Fit.Text
        Str(11) = cb_Rotate.Text

        ' The array itself is stored, so Str still refers to this row after _nOldIndex moves on.
        _aPDF_Set(_nOldIndex) = Str

        '## Name des Satz einsetzen (spez. SET bei WELCHEM?)
        '## -----------------------------------------------
        _nOldIndex = lbSet.SelectedIndex

        ' Row 0 lets the table name be edited; on other rows the last name typed is taken over and
        ' shown read-only in SetBox.
        If lbSet.SelectedIndex = 0 Then
            tb_SatzName.Visible = True
            tb_SatzName.Text = _cPdf_SetName

            SetBox.Text = ""
        Else
            tb_SatzName.Visible = False
            _cPdf_SetName = tb_SatzName.Text

            SetBox.Text = _cPdf_SetName
        End If

        ' Because Str still refers to the array stored above, this puts the table name into the
        ' row just saved, not the one about to be shown.
        Str(12) = _cPdf_SetName

        Str = CType(_aPDF_Set(_nOldIndex), String())

        ' Guards the assignments below so the TextChanged and SelectedIndexChanged handlers do not
        ' flag them as user edits.
        _lFormLoad = True

        tb_Set.Text = Str(0)
        tb_Name.Text = Str(1)
        tb_MediaBox.Text = Str(2)
        cb_Printer.Text = Str(3)
        cb_Sheet.Text = Str(4)
        cb_Color.Text = Str(5)
        cb_Quality.Text = Str(6)
        cb_Orinatation.Text = Str(7)
        cb_Collate.Text = Str(8)
        cb_Duplex.Text = Str(9)
        cb_Fit.Text = Str(10)
        cb_Rotate.Text = Str(11)

        _lFormLoad = False

    End Sub

    Private Sub SetupPdfPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MyTools.PositionSave(Me, cFrmName)
    End Sub

    Private Sub Del_Set_Click(sender As Object, e As EventArgs) Handles bt_Del_Set.Click
        '## SATZ löschen ...
        Dim sStr As String

        ' Asks before removing the row selected in lbSet from the open table.
        sStr = "Set >>" + lbSet.Items(lbSet.SelectedIndex).ToString + "<<löschen ? "
        Dim dr As DialogResult = MessageBox.Show(sStr, "Frage ..", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = DialogResult.Yes Then
            Dim nIndex As Integer
            Dim cSetName As String = lbSet.Items(lbSet.SelectedIndex).ToString

            'gesuchten Indez finden ...
            For nIndex = 0 To _aPDF_Set.Count - 1
                If _aPDF_Set(nIndex)(0) = cSetName Then
                    Exit For
                End If
            Next

            If nIndex = _aPDF_Set.Count Then nIndex = lbSet.SelectedIndex

            _aPDF_Set.RemoveAt(nIndex)

            _lChange = True

            ' Rebuilds the row list from the shortened table; the delete button is disabled with a
            ' single row, so row 0 still exists here.
            NeueMaske(_cPdf_SetNr)
        End If
    End Sub

    ''' <summary>
    ''' Makes cSatz the open table and shows its rows, starting with row 0. The caller must have
    ''' filled _aPDF_Set first, and it needs at least one row, since the table name is read from row
    ''' 0.
    ''' </summary>
    Private Sub NeueMaske(cSatz As String)
        _cPdf_SetNr = cSatz
        _cPdf_SetName = CStr(_aPDF_Set(0)(myPdfLib.Pdf.Satzname))

        _lFormLoad = True

        lbSet.Items.Clear()
        For i As Integer = 0 To _aPDF_Set.Count - 1
            lbSet.Items.Add(_aPDF_Set(i)(0))

        Next

        _nOldIndex = 0
        lbSet.SelectedIndex = _nOldIndex

        If lbSet.SelectedIndex = 0 Then
            tb_SatzName.Visible = True
            tb_SatzName.Text = _cPdf_SetName

            SetBox.Text = ""
        Else
            tb_SatzName.Visible = False

            SetBox.Text = _cPdf_SetName
        End If

        ' Deleting is allowed only while more than one row remains.
        bt_Del_Set.Enabled = lbSet.Items.Count > 1

        Dim cPDF_Set() As String = CType(_aPDF_Set(_nOldIndex), String())

        tb_Set.Text = cPDF_Set(0)
        tb_Name.Text = cPDF_Set(1)
        tb_MediaBox.Text = cPDF_Set(2)
        cb_Printer.Text = cPDF_Set(3)
        cb_Sheet.Text = cPDF_Set(4)
        cb_Color.Text = cPDF_Set(5)
        cb_Quality.Text = cPDF_Set(6)
        cb_Orinatation.Text = cPDF_Set(7)
        cb_Collate.Text = cPDF_Set(8)
        cb_Duplex.Text = cPDF_Set(9)
        cb_Fit.Text = cPDF_Set(10)
        cb_Rotate.Text = cPDF_Set(11)

        _lFormLoad = False

    End Sub

    ''' <summary>
    ''' Hides the form, asking first only if there are unsaved changes; saying No keeps the form
    ''' open.
    ''' </summary>
    Private Sub Esc_Click(sender As Object, e As EventArgs) Handles bt_Esc.Click
        If _lChange Then
            Dim dr As DialogResult = MessageBox.Show("Beenden ohne zu sichern ? ", "Frage ..", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If dr = DialogResult.Yes Then
                Hide()
            End If
        Else
            Hide()
        End If

    End Sub

    ''' <summary>
    ''' Appends a row numbered one past the last list entry: a last entry "004" gives Val 4, then 5,
    ''' formatted as "005".
    ''' </summary>
    Private Sub Add_Set_Click(sender As Object, e As EventArgs) Handles bt_Add_Set.Click
        Dim sStr As String

        sStr = CStr(lbSet.Items((lbSet.Items.Count - 1).ToString))
        sStr = (Val(sStr) + 1).ToString("000")

        ' Stores pending edits of the current row before NeueMaske reloads the controls from row
        ' 0.
        SaveMaske()

        _aPDF_Set.Add(New String() {sStr, "neues Set", "Media Box angeben ..", "Drucker wählen.. ", " ", " ", " ", " ", " ", " ", " ", " ", " "})

        NeueMaske(_cPdf_SetNr)

        _lChange = True

    End Sub

    ''' <summary>
    ''' Creates the next table after the last PDF_PRT_ table: "PDF_PRT_" is eight characters, so
    ''' Substring(8, 3) of "PDF_PRT_007" is "007", giving "PDF_PRT_008".
    ''' </summary>
    Private Sub Add_Satz_Click(sender As Object, e As EventArgs) Handles bt_Add_Satz.Click

        Dim aStr As ArrayList = _myCfg.Cfg_Tables_Get("PDF_PRT_")
        Dim sStr As String = aStr(aStr.Count - 1).ToString.Substring(8, 3)
        sStr = "PDF_PRT_" + (Val(sStr) + 1).ToString("000")

        ' Columns are added only when the table was created; COL01 to COL13 match the thirteen
        ' fields of a row.
        If _myCfg.Cfg_Table_Add(sStr) Then
            _myCfg.AddColumn(sStr, "COL01", "String")
            _myCfg.AddColumn(sStr, "COL02", "String")
            _myCfg.AddColumn(sStr, "COL03", "String")
            _myCfg.AddColumn(sStr, "COL04", "String")
            _myCfg.AddColumn(sStr, "COL05", "String")
            _myCfg.AddColumn(sStr, "COL06", "String")
            _myCfg.AddColumn(sStr, "COL07", "String")
            _myCfg.AddColumn(sStr, "COL08", "String")
            _myCfg.AddColumn(sStr, "COL09", "String")
            _myCfg.AddColumn(sStr, "COL10", "String")
            _myCfg.AddColumn(sStr, "COL11", "String")
            _myCfg.AddColumn(sStr, "COL12", "String")
            _myCfg.AddColumn(sStr, "COL13", "String")

            ' Offers to save edits of the table being left before its rows are replaced.
            If _lChange Then
                If MessageBox.Show("Einstellungen speichern ? ", "Frage ..", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    SaveMaske()
                    _myCfg.WriteXmlArray(_cPdf_SetNr, _aPDF_Set)
                End If
            End If

            _cPdf_SetNr = sStr
            _aPDF_Set.Clear()

            _aPDF_Set.Add(New String() {"001", "neues Set", "Media Box angeben ..", "Drucker wählen.. ", " ", " ", " ", " ", " ", " ", " ", " ", " "})

            ' Suppresses the lbSatz selection handler, which would otherwise read the new table
            ' from the config before it is written; NeueMaske clears the flag again.
            _lFormLoad = True

            lbSatz.Items.Add(sStr)
            lbSatz.SelectedIndex = lbSatz.Items.Count - 1

            NeueMaske(_cPdf_SetNr)

            _lChange = True

            ' The new table with its single "001" row is written at once, so no unsaved change
            ' remains.
            _myCfg.WriteXmlArray(_cPdf_SetNr, _aPDF_Set)

            _lChange = False

        End If
    End Sub

    ''' <summary>
    ''' Loading another table replaces _aPDF_Set; pending edits are saved only if confirmed, and are
    ''' dropped otherwise because _lChange is cleared either way.
    ''' </summary>
    Private Sub Satz_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSatz.SelectedIndexChanged

        If _lFormLoad Then Exit Sub

        If _lChange Then
            Dim dr As DialogResult = MessageBox.Show("Einstellungen speichern ? ", "Frage ..", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If dr = DialogResult.Yes Then
                SaveMaske()

                _myCfg.WriteXmlArray(_cPdf_SetNr, _aPDF_Set)
            End If

            _lChange = False
        End If

        _aPDF_Set = _myCfg.ReadXmlArray(lbSatz.Text)
        NeueMaske(lbSatz.Text)

    End Sub

    ''' <summary>
    ''' Any user edit of a row field marks the form as changed.
    ''' </summary>
    Private Sub Name_TextChanged(sender As Object, e As EventArgs) Handles cb_Color.SelectedIndexChanged, cb_Fit.SelectedIndexChanged, cb_Collate.SelectedIndexChanged, cb_Duplex.SelectedIndexChanged, cb_Orinatation.SelectedIndexChanged, cb_Quality.SelectedIndexChanged, cb_Sheet.SelectedIndexChanged, cb_Printer.SelectedIndexChanged, cb_Rotate.SelectedIndexChanged, tb_MediaBox.TextChanged, tb_Name.TextChanged
        If _lFormLoad Then Exit Sub

        _lChange = True
    End Sub
    ''' <summary>
    ''' Flags a change only when the typed name really differs from the stored one.
    ''' </summary>
    Private Sub tb_SatzName_TextChanged(sender As Object, e As EventArgs) Handles tb_SatzName.TextChanged
        If _lFormLoad Then Exit Sub

        If _cPdf_SetName <> tb_SatzName.Text Then
            _cPdf_SetName = tb_SatzName.Text

            _lChange = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected table from the config after confirmation, then reruns the load handler
    ''' to rebuild every list from scratch.
    ''' </summary>
    Private Sub Del_Satz_Click(sender As Object, e As EventArgs) Handles bt_Del_Satz.Click
        '## SATZ löschen ...
        Dim sStr As String

        sStr = "ganzen Satz >>" + lbSatz.Items(lbSatz.SelectedIndex).ToString + "<<löschen ? "
        Dim dr As DialogResult = MessageBox.Show(sStr, "Frage ..", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = DialogResult.Yes Then
            Dim cSetNr As String = lbSatz.Items(lbSatz.SelectedIndex).ToString
            _myCfg.Cfg_Table_Del(cSetNr)

            SetupPdfPrint_Load(sender, e)

            ' The reload disables Back and selects the first table, so Forward is enabled to step
            ' through the rest.
            bt_PdfPrtSet_Forw.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Changing lbSatz's selection fires Satz_SelectedIndexChanged, which loads that table; the
    ''' button is disabled once the first table is reached.
    ''' </summary>
    Private Sub PdfPrtSet_Back_Click(sender As Object, e As EventArgs) Handles bt_PdfPrtSet_Back.Click
        bt_PdfPrtSet_Forw.Enabled = True

        If lbSatz.SelectedIndex > 0 Then lbSatz.SelectedIndex -= 1
        If lbSatz.SelectedIndex = 0 Then bt_PdfPrtSet_Back.Enabled = False
    End Sub

    ''' <summary>
    ''' Same as Back in the other direction; Forward is disabled at the last table.
    ''' </summary>
    Private Sub PdfPrtSet_Forw_Click(sender As Object, e As EventArgs) Handles bt_PdfPrtSet_Forw.Click
        bt_PdfPrtSet_Back.Enabled = True

        If lbSatz.SelectedIndex < lbSatz.Items.Count - 1 Then lbSatz.SelectedIndex += 1
        If lbSatz.SelectedIndex = lbSatz.Items.Count - 1 Then bt_PdfPrtSet_Forw.Enabled = False

    End Sub

    ''' <summary>
    ''' Reads the first dropped file only and appends each page size not yet in tb_MediaBox,
    ''' separated by ";".
    ''' </summary>
    Private Sub Set_DragDrop(sender As Object, e As DragEventArgs) Handles bt_Save.DragDrop, lbSet.DragDrop

        If e.Data.GetDataPresent("FileDrop", True) = True Then
            Dim FileList() As String
            FileList = CType(e.Data.GetData("FileDrop"), String())

            Dim MyPdfLibrary As PDFLibrary_12 = myPdfLib.MyPdfCls.GetPdfLibrary_12()

            Dim lGefunden As Boolean = False
            Dim lNeu As Boolean = False

            ' Page sizes are converted to millimetres before they are formatted as keys.
            MyPdfLibrary.SetMeasurementUnits(1)        '## (1="mm")
            MyPdfLibrary.LoadFromFile(FileList(0), "")

            For nPage As Integer = 1 To MyPdfLibrary.PageCount
                MyPdfLibrary.SelectPage(nPage)

                ' The key is width, then height, four digits each, as printing looks it up: a
                ' page 297 wide and 210 high gives "0297_0210", the same form the tooltip shows.
                Dim cBlattGroeße As String =
                    myPdfLib.MyPdfCls.pt2mm(MyPdfLibrary.PageWidth).ToString("0000") + "_" +
                    myPdfLib.MyPdfCls.pt2mm(MyPdfLibrary.PageHeight).ToString("0000")

                lGefunden = False

                ' Ordinal substring search, so a size already anywhere in the text counts as found
                ' and is not added twice.
                If tb_MediaBox.Text.IndexOf(cBlattGroeße, StringComparison.Ordinal) > -1 Then
                    lGefunden = True
                End If

                If Not lGefunden Then
                    tb_MediaBox.Text = tb_MediaBox.Text + ";" + cBlattGroeße

                    _lChange = True
                    lNeu = True
                End If

            Next

            ' lNeu is set when any page added a size.
            If lNeu Then
                MessageBox.Show("Neu Blattgrößen gefunden - ergänzt !", "Info .", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Keine weiteren Blattgrößen gefunden !", "Info .", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Accepts any drag over the save button or the row list, so the drop handler always runs and
    ''' checks for files itself.
    ''' </summary>
    Private Sub lbSize_DragEnter(sender As Object, e As DragEventArgs) Handles bt_Save.DragEnter, lbSet.DragEnter
        e.Effect = DragDropEffects.All

    End Sub
End Class
