''' <summary>
''' A dialog for editing PDF stamp sets kept as config tables whose names start with "PDF_STAMP_".
''' lbSatz lists those tables and lbSet lists the rows of the current one, held in _aStampSet as
''' eight-entry string arrays. SetupStamp_Load and NeueMaske fill the controls, SaveMaske writes the
''' text boxes back into the row being left, and Save_Click writes the whole set to the config.
''' _lFormLoad marks stretches where code rather than the user fills controls, so the change and
''' selection handlers ignore them. Dropped PDFs add media box sizes or choose a file for a stamped
''' preview copy.
''' </summary>
Public Class frm_SetupStamps

    ''' <summary>
    ''' Index of the row whose values the text boxes currently show; SaveMaske stores the boxes back
    ''' at this index before moving on.
    ''' </summary>
    Dim _nOldIndex As Integer

    ''' <summary>
    ''' True once the user has edited something that is not yet written; Esc_Click and
    ''' lbSatz_SelectedIndexChanged ask before dropping it.
    ''' </summary>
    Dim _lChange As Boolean = False
    ''' <summary>
    ''' While True, the TextChanged and SelectedIndexChanged handlers do nothing, so filling
    ''' controls from code neither marks a change nor re-enters SaveMaske.
    ''' </summary>
    Dim _lFormLoad As Boolean

    ''' <summary>
    ''' Names of all stamp tables found in the config, in the order shown in lbSatz.
    ''' </summary>
    Dim _aStampSets As New ArrayList
    ''' <summary>
    ''' Rows of the current table; each item is a String array of eight entries, in the order
    ''' tb_Size, tb_Name, tb_MediaBox, rtb_Edit, tb_X, tb_Y, tb_Faktor and the set name.
    ''' </summary>
    Dim _aStampSet As New Arraylist

    ''' <summary>
    ''' Name of the config table being edited, for example "PDF_STAMP_002", used as the key for
    ''' WriteXmlArray and stamping.
    ''' </summary>
    Dim _cStampSetNr As String
    ''' <summary>
    ''' Display name of the current set, shown in tb_SatzName on the first row and in SetBox on the
    ''' others.
    ''' </summary>
    Dim _cStampSetName As String

    ''' <summary>
    ''' Path of the PDF last dropped on lbPreView; Voransicht_Click copies it before stamping.
    ''' </summary>
    Dim _cPreViewFilename As String

    ''' <summary>
    ''' Stamped preview copies, deleted when the dialog is disposed.
    ''' </summary>
    Dim _aPreViewCopies As New ArrayList

  
    ''' <summary>
    ''' Shared config object passed in by the caller; all reads and writes of stamp tables go
    ''' through it.
    ''' </summary>
    Dim _myCfg As myLib.myCfgCls


#Region "Standard funktionen"

    ''' <summary>
    ''' Key under which the window position and size are saved and restored.
    ''' </summary>
    Const CFrmName = "frm_SetupStamps"
#End Region


    Public Sub New(ByRef myCfg As myLib.myCfgCls)

        InitializeComponent()
        _myCfg = myCfg


    End Sub

    Private Sub db_Click(sender As Object, e As System.EventArgs) Handles bt_Db.Click
        Using frm As myLib.xmlEditForm = New myLib.xmlEditForm
            frm.Filename = _myCfg.FullXmlFileName
            frm.Tabelle = ""
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Reads page sizes from the first dropped PDF and appends any new ones to tb_MediaBox as
    ''' "width_height" in whole millimetres.
    ''' </summary>
    Private Sub Set_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lbSet.DragDrop, bt_Save.DragDrop

        If (e.Data.GetDataPresent("FileDrop", True)) Then
            Dim FileList() As String = e.Data.GetData("FileDrop")

            ' Only FileList(0) is read, so extra files in a multi-file drop are ignored.
            Dim myPdf As PDFLibrary_12 = myPdfLib.MyPdfCls.GetPdfLibrary_12

            Dim mybox As String
            Dim bExist As Boolean = False
            Dim bAdded As Boolean = False

            myPdf.SetMeasurementUnits(1) ' mm

            ' Open the PDFLibrary
            myPdf.LoadFromFile(FileList(0), "")


            For n As Integer = 1 To myPdf.PageCount()

                myPdf.SelectPage(n)

                ' Each size is zero-padded to four digits, so a page of 210 by 297 mm gives
                ' "0210_0297".
                mybox = myPdfLib.MyPdfCls.pt2mm(myPdf.PageWidth()).ToString("0000") & "_" & myPdfLib.MyPdfCls.pt2mm(myPdf.PageHeight()).ToString("0000")

                bExist = False
                ' This is an ordinal substring test on the whole box text, so a size already
                ' listed anywhere is not added again, and pages of equal size add it only once.
                If tb_MediaBox.Text.IndexOf(mybox, StringComparison.Ordinal) > -1 Then
                    bExist = True
                End If


                If bExist = False Then
                    ' A ";" separator always goes first, so an empty box becomes ";0210_0297".
                    tb_MediaBox.Text = tb_MediaBox.Text & ";" & mybox
                    _lChange = True
                    bAdded = True
                End If
            Next

            If bAdded = True Then
                MessageBox.Show("Neu Blattgrößen gefunden - ergänzt !", "Info ..", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Keine weiteren Blattgrößen gefunden !", "Info ..", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Remembers the dropped file for the preview and swaps the drop label for the preview button.
    ''' </summary>
    Private Sub PreView_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lbPreView.DragDrop
        If (e.Data.GetDataPresent("FileDrop", True)) Then

            bt_PreView.Visible = True
            lbPreView.Visible = False

            Dim FileList() As String = e.Data.GetData("FileDrop")

            _cPreViewFilename = FileList(0)
        End If

    End Sub

    Private Sub lbSize_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lbSet.DragEnter, lbPreView.DragEnter, bt_Save.DragEnter
        ' Without an allowed effect here, Windows would not raise DragDrop on these controls.
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' Selecting another row stores the edited one and shows the new one.
    ''' </summary>
    Private Sub lbSize_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lbSet.SelectedIndexChanged
        SaveMaske()
    End Sub
    Private Sub Save_Click(sender As Object, e As System.EventArgs) Handles bt_Save.Click

        ' Flushes the text boxes into _aStampSet first; as the selection has not moved, the same
        ' row is stored and shown again.
        SaveMaske()

        Dim myFileInfo As System.IO.FileInfo
        myFileInfo = New System.IO.FileInfo(_myCfg.FullXmlFileName)

        ' Only the file's read-only attribute is checked; if it is set, nothing is written and the
        ' dialog stays open.
        If myFileInfo.IsReadOnly = False Then
            _myCfg._Dirty = True
            ' The whole current table is written from _aStampSet, then save persists the config
            ' file.
            _myCfg.WriteXmlArray(_cStampSetNr, _aStampSet)
            _myCfg.save()
            _lChange = False

            Me.Hide()
            MessageBox.Show("Einstellungen gespeichert!", "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die Konfigutaions Datei ist schreibgeschützt !" & vbNewLine & vbNewLine &
                              "Datei : " & _myCfg.FullXmlFileName & vbNewLine & vbNewLine &
                               " Innerhalb einer Vault Umgebung bitte auschecken !", "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


    End Sub

    ''' <summary>
    ''' Stores the boxes into row _nOldIndex, then makes the list selection the new _nOldIndex and
    ''' loads that row into the boxes.
    ''' </summary>
    Private Sub SaveMaske()

        If _lFormLoad = False Then

            '''''''''' Aktuellen Datensatz zwischenspeichern
            Dim aStamp(7) As String
            ' A new array is built each time, so the stored row is replaced rather than changed in
            ' place.
            aStamp(0) = tb_Size.Text
            aStamp(1) = tb_Name.Text
            aStamp(2) = tb_MediaBox.Text
            aStamp(3) = rtb_Edit.Text
            aStamp(4) = tb_X.Text
            aStamp(5) = tb_Y.Text
            aStamp(6) = tb_Faktor.Text

            _aStampSet(_nOldIndex) = aStamp


            ' After this line the old row is reachable only through aStamp, which still refers to
            ' the array just stored.
            _nOldIndex = lbSet.SelectedIndex


            ' SatzName 
            If lbSet.SelectedIndex = 0 Then
                tb_SatzName.Visible = True
                tb_SatzName.Text = _cStampSetName
                SetBox.Text = ""

            Else
                tb_SatzName.Visible = False
                _cStampSetName = tb_SatzName.Text
                SetBox.Text = _cStampSetName
            End If

            ' Arrays are references, so this sets the set name in the row just left, not in the
            ' row about to be shown.
            aStamp(7) = _cStampSetName       ' Setname ergänzen

            ' From here aStamp refers to the newly selected row.
            aStamp = _aStampSet(_nOldIndex)

            ''''''''''' Neuen Datensatz anzeigen
            _lFormLoad = True

            ' With _lFormLoad set, these assignments do not mark the form as changed.
            tb_Size.Text = aStamp(0)
            tb_Name.Text = aStamp(1)
            tb_MediaBox.Text = aStamp(2)
            rtb_Edit.Text = aStamp(3)
            tb_X.Text = aStamp(4)
            tb_Y.Text = aStamp(5)
            tb_Faktor.Text = aStamp(6)


            _lFormLoad = False
        End If
    End Sub

    ''' <summary>
    ''' Pairs with PositionLoad in SetupStamp_Load under the same key.
    ''' </summary>
    Private Sub SetupStamps_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '' Form Position und Größe sichern
        myLib.MyTools.PositionSave(Me, CFrmName)
    End Sub
    ''' <summary>
    ''' Removes the stamped temporary copies made for previews; a copy that cannot be deleted is
    ''' skipped and the rest are still tried.
    ''' </summary>
    Private Sub SetupStamps_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        For Each cFile As String In _aPreViewCopies
            Try
                System.IO.File.Delete(cFile)
            Catch exDel As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Also called again from Del_Satz_Click to rebuild everything after a table is deleted.
    ''' </summary>
    Private Sub SetupStamp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '' Form Position und Größe lesen
        myLib.MyTools.PositionLoad(Me, CFrmName)

        ' Keeps lbSatz_SelectedIndexChanged from reacting while the table list is filled and
        ' selected; NeueMaske clears it again.
        _lFormLoad = True

        ' Collects every config table whose name starts with the prefix.
        _aStampSets = _myCfg.Cfg_Tables_Get("PDF_STAMP_")

        If _aStampSets.Count > 0 Then

            lbSatz.Items.Clear()

            For n = 0 To _aStampSets.Count - 1
                lbSatz.Items.Add(_aStampSets.Item(n))
            Next

            ' zeigen den ersten Satz
            lbSatz.SelectedIndex = 0

            ' The first table is loaded directly because the selection handler is blocked at this
            ' point.
            _aStampSet = _myCfg.ReadXmlArray(_aStampSets(0))

            NeueMaske(_aStampSets(0))
            bt_StampSet_Back.Enabled = False
        Else
            ' With no tables, _lFormLoad stays True, so the change and selection handlers stay
            ' inactive.
            MessageBox.Show("Keine StemmpelSets >>STAMP_<< in der Konfiguration gefunden!", "Error DB...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


        ToolStripStatusLabel1.Text = _myCfg.FullXmlFileName

    End Sub

    Private Sub Del_Set_Click(sender As Object, e As System.EventArgs) Handles bt_Del_Set.Click

        Dim dr As DialogResult = MessageBox.Show("Stempel >>" & lbSet.Items(lbSet.SelectedIndex).ToString & "<<löschen ? ", "Frage ...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = Windows.Forms.DialogResult.Yes Then

            ' The row is removed only in memory; nothing reaches the config until it is saved.
            _aStampSet.RemoveAt(lbSet.SelectedIndex)
            _lChange = True

            ' Rebuilds the row list and shows the first row; since the delete button is disabled
            ' for a single row, at least one row remains.
            NeueMaske(_cStampSetNr)

        End If

    End Sub
    ''' <summary>
    ''' Only hides the form; edits stay in _aStampSet, unwritten.
    ''' </summary>
    Private Sub Esc_Click(sender As Object, e As System.EventArgs) Handles bt_Esc.Click

        If _lChange = True Then
            Dim dr As DialogResult = MessageBox.Show("Beenden ohne zu sichern ? ", "Frage ...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If dr = Windows.Forms.DialogResult.Yes Then
                Me.Hide()
            End If
        Else
            Me.Hide()
        End If
    End Sub


    Private Sub Color_Click(sender As Object, e As System.EventArgs) Handles bt_Color.Click

        Dim dlg As New ColorDialog()
        dlg.ShowDialog()


    End Sub
    ''' <summary>
    ''' Makes cSatz the current table and shows its rows, with the first row in the boxes;
    ''' _aStampSet must already hold that table's rows.
    ''' </summary>
    Private Sub NeueMaske(ByVal cSatz As String)

        _cStampSetNr = cSatz

        ' The set name is read from the first row only.
        _cStampSetName = _aStampSet(0)(myPdfLib.EStampDbCol.Satzname)

        _lFormLoad = True

        ' Listbox mit Sätzen auffüllen
        lbSet.Items.Clear()
        rtb_Edit.Clear()

        For n As Integer = 0 To _aStampSet.Count - 1
            lbSet.Items.Add(_aStampSet(n)(myPdfLib.EStampDbCol.SetNr))
        Next

        _nOldIndex = 0
        ' _lFormLoad is set, so this selection change does not run SaveMaske.
        lbSet.SelectedIndex = _nOldIndex

        ' SatzName 
        If lbSet.SelectedIndex = 0 Then
            tb_SatzName.Visible = True
            tb_SatzName.Text = _cStampSetName
            SetBox.Text = ""

        Else
            tb_SatzName.Visible = False
            SetBox.Text = _cStampSetName
        End If

        ' A set with one row cannot lose it, as NeueMaske and SaveMaske always read row 0.
        If lbSet.Items.Count > 1 Then
            bt_Del_Set.Enabled = True
        Else
            bt_Del_Set.Enabled = False
        End If

        Dim aStamp() As String
        aStamp = _aStampSet(_nOldIndex)

        tb_Size.Text = aStamp(0)
        tb_Name.Text = aStamp(1)
        tb_MediaBox.Text = aStamp(2)
        rtb_Edit.Text = aStamp(3)
        tb_X.Text = aStamp(4)
        tb_Y.Text = aStamp(5)
        tb_Faktor.Text = aStamp(6)

        ' From here user edits mark the form as changed again.
        _lFormLoad = False
    End Sub
    ''' <summary>
    ''' Any user edit of a row field marks unsaved changes; code filling the boxes is ignored.
    ''' </summary>
    Private Sub Name_TextChanged(sender As Object, e As System.EventArgs) Handles tb_MediaBox.TextChanged, tb_Name.TextChanged, rtb_Edit.TextChanged, tb_Y.TextChanged, tb_X.TextChanged, tb_Size.TextChanged, tb_Faktor.TextChanged
        If _lFormLoad = False Then
            _lChange = True
        End If
    End Sub
    ''' <summary>
    ''' Switching tables offers to write unsaved edits of the old table, then loads and shows the
    ''' selected one.
    ''' </summary>
    Private Sub lbSatz_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lbSatz.SelectedIndexChanged

        If _lFormLoad = False Then

            '*-*-*-* Antwort in Box speichern
            If _lChange = True Then

                Dim dr As DialogResult = MessageBox.Show("Einstellungen speichern ? ", "Frage ...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If dr = Windows.Forms.DialogResult.Yes Then
                    SaveMaske()               ' Aktuelle Einstellungen sichern
                    ' Writes the old table, still named by _cStampSetNr, without calling save; if
                    ' the user answers No, the edits are lost on the reload below, yet _lChange
                    ' stays True.
                    _myCfg.WriteXmlArray(_cStampSetNr, _aStampSet)
                    _lChange = False
                End If

            End If
            '*-*-*-* Neue Antwort aus Box holen

            _aStampSet = _myCfg.ReadXmlArray(lbSatz.Text)
            ' lbSatz.Text is the name of the newly selected table.
            NeueMaske(lbSatz.Text)

        End If

    End Sub
    ''' <summary>
    ''' Adds a row numbered one above the last listed row, with default texts.
    ''' </summary>
    Private Sub Bt_Add_Click(sender As Object, e As System.EventArgs) Handles bt_Add_Set.Click

        Dim cSetNr As String = lbSet.Items((lbSet.Items.Count - 1).ToString)
        ' Val reads the leading number, so "007" becomes 8 and then "008"; a non-numeric last
        ' entry gives 0 and so "001".
        cSetNr = (Val(cSetNr) + 1).ToString("000")

        ' The default row has eight entries, matching the eight columns of a stamp table and the
        ' eight values SaveMaske writes.
        _aStampSet.Add(New String() {cSetNr, "neues Set", "Media Box angeben ...", "Stempel erzeugen ...", "0 ", "0", "1", ""})
        ' The view moves back to the first row, not to the new one.
        NeueMaske(_cStampSetNr)
        _lChange = True

    End Sub
    ''' <summary>
    ''' Creates the first free stamp table, gives it one default row and writes it at once.
    ''' </summary>
    Private Sub bt_Add_Satz_Click(sender As Object, e As System.EventArgs) Handles bt_Add_Satz.Click
        '' Neue Stempel Tabelle anlegen
        ' Nummer ermitteln
        Dim cSatzName As String = ""
        Dim aStampList As ArrayList = _myCfg.Cfg_Tables_Get("PDF_STAMP_")
        Dim nNr As Long = 1

        ' Tries PDF_STAMP_000 upward; if 000 and 001 exist, the loop stops at PDF_STAMP_002. If
        ' all up to 100 exist, the name stays "PDF_STAMP_100".
        For nNr = 0 To 100
            cSatzName = "PDF_STAMP_" & nNr.ToString("000")
            If _myCfg.Cfg_Table_Chk(cSatzName) = False Then Exit For
        Next
        ' Tabelle anlegen
        If _myCfg.Cfg_Table_Add(cSatzName) Then
            ' Spalten erzeugen
            _myCfg.AddColumn(cSatzName, "COL01", "String")
            ' The columns COL01 to COL08 hold the eight entries of each row array.
            _myCfg.AddColumn(cSatzName, "COL02", "String")
            _myCfg.AddColumn(cSatzName, "COL03", "String")
            _myCfg.AddColumn(cSatzName, "COL04", "String")
            _myCfg.AddColumn(cSatzName, "COL05", "String")
            _myCfg.AddColumn(cSatzName, "COL06", "String")
            _myCfg.AddColumn(cSatzName, "COL07", "String")
            _myCfg.AddColumn(cSatzName, "COL08", "String")

            _cStampSetNr = cSatzName
            _aStampSet.Clear()
            _aStampSet.Add(New String() {"001", "neues Set", "Media Box angeben ...", "Stempel erzeugen ...", "0 ", "0", "1", ""})
            ' Blocks the lbSatz handler so selecting the new table neither prompts nor reloads it
            ' from the config.
            _lFormLoad = True
            lbSatz.Items.Add(cSatzName)
            lbSatz.SelectedIndex = lbSatz.Items.Count - 1
            NeueMaske(_cStampSetNr)
            _lChange = True

            ' Written right away, so the new table is saved in the config with its first row.
            _myCfg.WriteXmlArray(_cStampSetNr, _aStampSet)

            _lChange = False

        Else

            MessageBox.Show("Tabelle konnte nicht angelegt werden ", "Error ...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
        End If

    End Sub
    ''' <summary>
    ''' Keeps _cStampSetName in step with user edits of the set name; SaveMaske then copies it into
    ''' the rows.
    ''' </summary>
    Private Sub tb_SatzName_TextChanged(sender As Object, e As System.EventArgs) Handles tb_SatzName.TextChanged

        If _lFormLoad = False Then
            If _cStampSetName <> tb_SatzName.Text Then
                _cStampSetName = tb_SatzName.Text
                _lChange = True
            End If
        End If


    End Sub
    ''' <summary>
    ''' Deletes the selected table from the config and rebuilds the dialog through the load handler.
    ''' </summary>
    Private Sub Del_Satz_Click(sender As Object, e As System.EventArgs) Handles bt_Del_Satz.Click

        Dim dr As DialogResult = MessageBox.Show("ganzen Satz >>" & lbSatz.Items(lbSatz.SelectedIndex).ToString & "<<löschen ? ", "Frage ...", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = Windows.Forms.DialogResult.Yes Then

            Dim cSatz As String = lbSatz.Items(lbSatz.SelectedIndex).ToString

            _myCfg.Cfg_Table_Del(cSatz)      ' Tabelle aktuellen Satz löschen
            ' Reruns the full load, including restoring the window position, and shows the first
            ' remaining table.
            SetupStamp_Load(sender, e)

            bt_StampSet_Forw.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Moving the selection raises lbSatz_SelectedIndexChanged, which offers to save and loads the
    ''' other table.
    ''' </summary>
    Private Sub StampSet_Back_Click(sender As System.Object, e As System.EventArgs) Handles bt_StampSet_Back.Click
        bt_StampSet_Forw.Enabled = True
        If lbSatz.SelectedIndex > 0 Then
            lbSatz.SelectedIndex = lbSatz.SelectedIndex - 1
        End If
        ' The back button is disabled on the first table; forward is re-enabled because a step
        ' back always leaves a later table.
        If lbSatz.SelectedIndex = 0 Then
            bt_StampSet_Back.Enabled = False
        End If

        ToolStripStatusLabel2.Text = lbSatz.Text

    End Sub
    ''' <summary>
    ''' Mirrors StampSet_Back_Click; forward is disabled once the last table is selected.
    ''' </summary>
    Private Sub StampSet_Forw_Click(sender As System.Object, e As System.EventArgs) Handles bt_StampSet_Forw.Click
        bt_StampSet_Back.Enabled = True
        If lbSatz.SelectedIndex < lbSatz.Items.Count - 1 Then
            lbSatz.SelectedIndex = lbSatz.SelectedIndex + 1
        End If
        If lbSatz.SelectedIndex = lbSatz.Items.Count - 1 Then
            bt_StampSet_Forw.Enabled = False
        End If
        ToolStripStatusLabel2.Text = lbSatz.Text

    End Sub
    ''' <summary>
    ''' Saves the current table, asks for any VALUE variables it uses, stamps a temporary copy of
    ''' the dropped PDF and opens it.
    ''' </summary>
    Private Sub Voransicht_Click(sender As Object, e As System.EventArgs) Handles bt_PreView.Click
        Try

            Dim log As New myLib.ClsLog("Voransicht_Click")


            '' Stempeln ohne real
            Dim myPdf As New myPdfLib.MyPdfCls(_myCfg)

            '*-*-*-* Antwort in Box speichern Speichern - kopie von oben

            SaveMaske()               ' Aktuelle Einstellungen sichern
            ' The preview stamps from the config, so the current edits must be written first.
            _myCfg.WriteXmlArray(_cStampSetNr, _aStampSet)
            _lChange = False


            myPdf._cStampZeil = _cStampSetNr


            '' Kopie des Eingangsdokumentes erstellen und
            ' Stempel in die eigene Kopie
            If myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE") Then

                Dim Frm_Select As New frm_Select_Vars(_myCfg)

                ' Only the input boxes whose VALUEnn variable the stamp actually uses are enabled.
                Frm_Select.tb_Value01.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE01")
                Frm_Select.tb_Value02.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE02")
                Frm_Select.tb_Value03.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE03")
                Frm_Select.tb_Value04.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE04")
                Frm_Select.tb_Value05.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE05")
                Frm_Select.tb_Value06.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE06")
                Frm_Select.tb_Value07.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE07")
                Frm_Select.tb_Value08.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE08")
                Frm_Select.tb_Value09.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE09")
                Frm_Select.tb_Value10.Enabled = myPdf.IsVarInStamp(myPdf._cStampZeil, "VALUE10")

                Frm_Select.ShowDialog()

                ' Cancelling stops the preview before any temporary file is made.
                If Frm_Select.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                ' All ten values are passed on, including those of disabled boxes.
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE01", Frm_Select.tb_Value01.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE02", Frm_Select.tb_Value02.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE03", Frm_Select.tb_Value03.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE04", Frm_Select.tb_Value04.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE05", Frm_Select.tb_Value05.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE06", Frm_Select.tb_Value06.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE07", Frm_Select.tb_Value07.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE08", Frm_Select.tb_Value08.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE09", Frm_Select.tb_Value09.Text, True)
                myPdfLib.MyPdfCls.InvEval_GetVariable("VALUE10", Frm_Select.tb_Value10.Text, True)

            End If
            ' Variabe ausfüllen

            Dim cTempPdf As String
            ' GetTempFileName creates an empty .tmp file; its name, upper-cased with .PDF in place
            ' of .TMP, becomes the copy's path.
            Dim cTempTmp As String = System.IO.Path.GetTempFileName
            cTempPdf = cTempTmp.ToUpper.Replace(".TMP", ".PDF")


            ' File.Copy without overwrite throws if the .PDF name already exists; the Catch below
            ' shows that message.
            System.IO.File.Copy(_cPreViewFilename, cTempPdf)
            ' Registered before stamping, so the copy is deleted on dispose even if stamping
            ' fails.
            _aPreViewCopies.Add(cTempPdf)
            System.IO.File.Delete(cTempTmp)


            ' Stamps the copy in place with the current table, leaving the dropped original
            ' unchanged.
            myPdfLib.MyPdfCls.StampFile(cTempPdf, _myCfg, _cStampSetNr, log)

            '' Prüfe, ob Error in Json.xml eingetragen !  ( Fehler bei der Übernahe !)
            Process.Start(cTempPdf)

            ' Stamping reports errors through the in-memory config keys JOBERR and JOBTXT, checked
            ' after the file has been opened.
            If myLib.MyTools.MemCfg("JOBERR", "", "") = "1" Then
                Dim cError As String = myLib.MyTools.MemCfg("JOBTXT", "", "")
                MessageBox.Show(cError, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Resets both keys so the same error is not shown again on the next preview.
                myLib.MyTools.MemCfg("JOBERR", "0", "")
                myLib.MyTools.MemCfg("JOBTXT", "...", "")
            End If

            log.WriteLog(Gurock.SmartInspect.SiAuto.Main, Nothing)

        Catch ex As Exception
            ' Any failure in the preview, such as a missing source file, ends here with its
            ' message shown.
            MessageBox.Show(ex.Message, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub



End Class
