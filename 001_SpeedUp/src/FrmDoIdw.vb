' Sets up the export options for the active Inventor drawing. On load it reads the parts-list
' columns of the active sheet into a property filter list and loads compare rows, cover-sheet
' printer sets and stamp sets from the configuration. It then restores the last chosen names from
' the user values. Each set combo has an index-parallel id list whose entry 0 is a special text
' matching combo item 0, so SelectedIndex maps straight to an id. Choices are copied into the
' combo Tags on change and again on OK/ESC before the form hides, and closing stores position and
' choices.
Imports SpeedUp.myLib.MyTools
Imports SpeedUp.myPdfLib
Imports System.IO


Public Class FrmDoIdw

  ''' <summary>
  ''' Key under which PositionLoad and PositionSave keep the window placement.
  ''' </summary>
  Private Const CFrmName As String = "frm_Do_IDW"

  ' Property
  ' eckige für Alternativnamen zwischen [ ]

  Private ReadOnly _aDbProp As ArrayList = New ArrayList()

  ''' <summary>
  ''' Rows read from the PDF_COMPARE table; element 0 of each row is shown in cb_Flt_Comp, and the
  ''' whole chosen row goes into its Tag.
  ''' </summary>
  Private _aDbComp As ArrayList = New ArrayList()

  ' Deckblattliste
  Private _aPdfPrtHelp As ArrayList = New ArrayList()
  ''' <summary>
  ''' Set ids parallel to cb_PdfPrt items; index 0 holds "kopieren nach ..." instead of an id.
  ''' </summary>
  Private ReadOnly _aPdfPrtHelpNr As ArrayList = New ArrayList

  ' Stempel: Positionszeile Header 2
  Private _aStpRow As ArrayList = New ArrayList()
  ''' <summary>
  ''' Stamp set ids parallel to cb_StampZeil items, with "keiner" at index 0.
  ''' </summary>
  Private ReadOnly _aStpRowNr As ArrayList = New ArrayList()

  ' Stempel: Deckblatt Name 1
  Private _aStpHead As ArrayList = New ArrayList()
  ''' <summary>
  ''' Same ids as _aStpRowNr but parallel to cb_StampKopf, again with "keiner" at index 0.
  ''' </summary>
  Private ReadOnly _aStpHeadNr As ArrayList = New ArrayList()

  Private ReadOnly _myCfg As myLib.myCfgCls


  Public Sub New(ByRef myCfg As myLib.myCfgCls)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    _myCfg = myCfg
  End Sub


  ''' <summary>
  ''' Everything that touches the drawing sits in one Try, so a missing drawing or parts list leaves
  ''' the property filter empty while the config-based lists still load.
  ''' </summary>
  Private Sub Do_IDW_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    PositionLoad(Me, CFrmName)
    ToolStripStatusLabel1.Text = "Konfig : " & Path.GetFileName(_myCfg.FullXmlFileName)

    ' Prüfen ob DXF o XLS möglich
    ' ===========================

    cb_MitDXF.Enabled = _myCfg.Pdf.DxfMode
    cb_MitSTP.Enabled = _myCfg.Pdf.StpMode
    cb_MitXLS.Enabled = _myCfg.Pdf.XlsMode
    cb_MitPDF3D.Enabled = _myCfg.Pdf.PDF3DMode
    cb_OpenFolder.Checked = _myCfg.Pdf.OpenFolder
    cb_ZusaFassen.Checked = _myCfg.Pdf.ZusaFassen

    Dim mApp As Inventor.Application
    Dim mDrawDoc As Inventor.DrawingDocument
    Dim mDrawSheet As Inventor.Sheet
    Dim mDrawList As Inventor.PartsList

    ' Stückliste
    '-----------
    Try
      mApp = SpeedUpSrv.InventorApplication

      mDrawDoc = CType(mApp.ActiveDocument, Inventor.DrawingDocument)

      mDrawSheet = mDrawDoc.ActiveSheet

      ' Mit 3D PDF möglich
      ' ------------------
      If mApp.SoftwareVersion.Major < 21 Then
        cb_MitPDF3D.Visible = False
      Else
        cb_MitPDF3D.Visible = True
      End If


      ' Prüfen ob überhaupt Stückl. vorh.
      gpBoxBom.Enabled = (mDrawSheet.PartsLists.Count <> 0)
      cb_StampZeil.Enabled = (mDrawSheet.PartsLists.Count <> 0)
      cb_MitSTP.Enabled = _myCfg.Pdf.StpMode AndAlso (mDrawSheet.PartsLists.Count <> 0)
      cb_MitPDF3D.Enabled = _myCfg.Pdf.PDF3DMode AndAlso (mDrawSheet.PartsLists.Count <> 0)

      ' With no parts list on the sheet, PartsLists(1) throws, and the empty Catch skips the
      ' property list entirely.
      mDrawList = mDrawSheet.PartsLists(1)

      ' Property
      '---------
      _aDbProp.Clear()

      Dim prop As Inventor.PartsListColumn

      For Each prop In mDrawList.PartsListColumns
        ' Dots in a column title become underscores, e.g. "Pos.Nr" gives "Pos_Nr"; the three fixed
        ' entries travel with the row into cb_Flt_Props.Tag.
        Dim mm() As String = {prop.Title.Replace(".", "_"), "-", "=", "."}

        _aDbProp.Add(mm)
      Next

      cb_Flt_Props.Items.Clear()
      Dim v As Object
      For Each v In _aDbProp
        cb_Flt_Props.Items.Add(v(0))
      Next
      ' Throws if the parts list has no columns; the outer Catch absorbs it.
      cb_Flt_Props.SelectedIndex = 0


    Catch
    End Try

    ' Vergleichsfunktion
    ' ==================
    _aDbComp = _myCfg.ReadXmlArray("PDF_COMPARE")

    cb_Flt_Comp.Items.Clear()
    Dim c As Object
    For Each c In _aDbComp
      cb_Flt_Comp.Items.Add(c(0))
    Next
    ' Outside any Try, so PDF_COMPARE must yield at least one row or Load fails here.
    cb_Flt_Comp.SelectedIndex = 0

    Dim akt As String

    ' Drucker Deckbelattausdruck
    ' ==========================

    Dim aSatzid As ArrayList = _myCfg.Cfg_Tables_Get("PDF_PRT_")

    cb_PdfPrt.Items.Clear()
    cb_PdfPrt.Items.Add("kopieren nach ...") ' spezial
    _aPdfPrtHelpNr.Add("kopieren nach ...") ' spezial

    For i As Integer = 0 To aSatzid.Count - 1
      ' Only the first row of each set is used, and only its Satzname column becomes the visible
      ' name.
      _aPdfPrtHelp = _myCfg.ReadXmlArray(CStr(aSatzid(i)))
      cb_PdfPrt.Items.Add(_aPdfPrtHelp(0)(Pdf.Satzname))
      _aPdfPrtHelpNr.Add(aSatzid(i))
    Next

    ' letzte Einstellen
    akt = UserValueLoad("IDW" & cb_PdfPrt.Name, "")
    ' A stored name that is no longer configured falls back to the copy entry at index 0. Changing
    ' SelectedIndex here fires cb_PdfPrt_SelectedIndexChanged, which resets the export check
    ' boxes.
    If cb_PdfPrt.Items.Contains(akt) = False Then
      cb_PdfPrt.SelectedIndex = 0
    Else
      cb_PdfPrt.Text = akt
    End If

    ' Both branches put the id for the current index into the Tag; index 0 stores the copy text.
    If cb_PdfPrt.SelectedIndex > 0 Then
      cb_PdfPrt.Tag = _aPdfPrtHelpNr(cb_PdfPrt.SelectedIndex)
    Else
      cb_PdfPrt.SelectedIndex = 0
      cb_PdfPrt.Tag = _aPdfPrtHelpNr(0)
    End If


    ' Stempel: Positionzeile 
    ' ======================
    aSatzid = _myCfg.Cfg_Tables_Get("PDF_STAMP_")

    cb_StampZeil.Items.Clear()
    cb_StampZeil.Items.Add("keiner") ' spezial
    _aStpRowNr.Add("keiner") ' spezial

    For i As Integer = 0 To aSatzid.Count - 1
      _aStpRow = _myCfg.ReadXmlArray(CType(aSatzid(i), String))
      cb_StampZeil.Items.Add(_aStpRow(0)(EStampDbCol.Satzname))
      _aStpRowNr.Add(aSatzid(i))
    Next

    '----------------------------

    akt = UserValueLoad("IDW" & cb_StampZeil.Name, "")

    If akt.Length = 0 Then
      cb_StampZeil.SelectedIndex = 0 ' unsinnig
    Else

      ' Setting Text to an unknown name leaves SelectedIndex at -1, which is pulled back to
      ' "keiner".
      Try
        cb_StampZeil.Text = akt
        If cb_StampZeil.SelectedIndex < 0 Then cb_StampZeil.SelectedIndex = 0
      Catch ex As Exception
        cb_StampZeil.SelectedIndex = 0
      End Try
    End If

    ' Stempel: Deckblattnummer
    ' ========================
    cb_StampKopf.Items.Clear()
    cb_StampKopf.Items.Add("keiner") ' spezial
    _aStpHeadNr.Add("keiner") ' spezial

    ' Reuses the PDF_STAMP_ ids fetched for the row stamp, so both stamp combos list the same
    ' sets.
    For i As Integer = 0 To aSatzid.Count - 1
      _aStpHead = _myCfg.ReadXmlArray(CType(aSatzid(i), String))
      cb_StampKopf.Items.Add(_aStpHead(0)(EStampDbCol.Satzname))
      _aStpHeadNr.Add(aSatzid(i))
    Next

    ' --------------------------

    akt = UserValueLoad("IDW" & cb_StampKopf.Name, "")
    If akt.Length = 0 Then
      cb_StampKopf.SelectedIndex = 0 ' unsinnig
    Else

      Try
        cb_StampKopf.Text = akt
        If cb_StampKopf.SelectedIndex < 0 Then cb_StampKopf.SelectedIndex = 0
      Catch ex As Exception
        cb_StampKopf.SelectedIndex = 0

      End Try
    End If

  End Sub


  ''' <summary>
  ''' OK and ESC run the same code: copy the selections into the Tags, then Hide rather than close,
  ''' so the form and its Tags stay available. With no property columns, index -1 fails silently in
  ''' the first Try.
  ''' </summary>
  Private Sub Ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_Ok.Click, bt_ESC.Click

    Try
      cb_Flt_Props.Tag = _aDbProp(cb_Flt_Props.SelectedIndex)
    Catch ex As Exception
    End Try

    Try
      cb_Flt_Comp.Tag = _aDbComp(cb_Flt_Comp.SelectedIndex)
    Catch ex As Exception
      MessageBox.Show(" Error in OK 2 - frm_Do_IDW" & ex.Message)

    End Try

    ' Deckblatt
    ' ---------
    Try
      cb_StampZeil.Tag = _aStpRowNr(cb_StampZeil.SelectedIndex)
    Catch ex As Exception
      MessageBox.Show(" Error in OK 3 - frm_Do_IDW" & ex.Message)

    End Try
    '------------------

    Try
      cb_StampKopf.Tag = _aStpHeadNr(cb_StampKopf.SelectedIndex)
    Catch ex As Exception
      MessageBox.Show(" Error in OK 4 - frm_Do_IDW" & ex.Message)

    End Try


    Hide()

  End Sub


  ''' <summary>
  ''' OK is enabled only if the property filter is off or has text.
  ''' </summary>
  Private Sub Flt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles rb_Flt_Keiner.CheckedChanged, rb_Flt_Select.CheckedChanged, rb_Flt_Prop.CheckedChanged

    cb_Flt_Props.Enabled = rb_Flt_Prop.Checked
    cb_Flt_Comp.Enabled = rb_Flt_Prop.Checked
    tb_Flt_Props.Enabled = rb_Flt_Prop.Checked

    If rb_Flt_Prop.Checked Then
      bt_Ok.Enabled = (tb_Flt_Props.Text.Length <> 0)

    Else
      bt_Ok.Enabled = Not rb_Flt_Prop.Checked

    End If

  End Sub

  Private Sub tb_Flt_Props_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tb_Flt_Props.TextChanged

    bt_Ok.Enabled = (tb_Flt_Props.Text.Length <> 0)

  End Sub

  ''' <summary>
  ''' Saves the visible combo texts, not the ids, so Load must match them again by name.
  ''' </summary>
  Private Sub Select_IDW_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) _
    Handles MyBase.FormClosing

    PositionSave(Me, CFrmName)

    ' Name des Auftrags in die Registry 
    ' ---------------------------------

    UserValueSave("IDW" & cb_PdfPrt.Name, cb_PdfPrt.Text)
    UserValueSave("IDW" & cb_StampKopf.Name, cb_StampKopf.Text)
    UserValueSave("IDW" & cb_StampZeil.Name, cb_StampZeil.Text)

  End Sub

  ''' <summary>
  ''' Needs an active drawing document, because the CType cast and ActiveSheet run before any check.
  ''' First every option is reset: check boxes enabled per config, folder and merge options checked.
  ''' </summary>
  Private Sub cb_PdfPrt_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cb_PdfPrt.SelectedIndexChanged

    Dim mApp As Inventor.Application

    mApp = SpeedUpSrv.InventorApplication

    ' Nicht Pdf sondern nur kopieren
    Dim mDrawDoc As Inventor.DrawingDocument = CType(mApp.ActiveDocument, Inventor.DrawingDocument)
    Dim mDrawSheet As Inventor.Sheet = mDrawDoc.ActiveSheet

    cb_PdfPrt.Tag = _aPdfPrtHelpNr(cb_PdfPrt.SelectedIndex)

    cb_MitDXF.Enabled = _myCfg.Pdf.DxfMode
    cb_MitXLS.Enabled = _myCfg.Pdf.XlsMode
    cb_MitSTP.Enabled = _myCfg.Pdf.StpMode AndAlso (mDrawSheet.PartsLists.Count <> 0)
    cb_MitPDF3D.Enabled = _myCfg.Pdf.PDF3DMode AndAlso (mDrawSheet.PartsLists.Count <> 0)

    cb_StampKopf.Visible = True
    cb_StampZeil.Visible = True
    lb_StampHead.Visible = True
    lb_StampRow.Visible = True

    cb_OpenFolder.Enabled = True
    cb_OpenFolder.Checked = True
    cb_ZusaFassen.Enabled = True
    cb_ZusaFassen.Checked = True

    ' Any real printer set turns off all extra exports and the folder and merge options. Only the
    ' copy entry keeps them, and STP and 3D PDF still require a parts list.
    If cb_PdfPrt.Text <> "kopieren nach ..." Then
      cb_MitDXF.Enabled = False
      cb_MitDXF.Checked = False
      cb_MitXLS.Enabled = False
      cb_MitXLS.Checked = False
      cb_MitSTP.Enabled = False
      cb_MitSTP.Checked = False
      cb_MitPDF3D.Enabled = False
      cb_MitPDF3D.Checked = False

      cb_OpenFolder.Enabled = False
      cb_OpenFolder.Checked = False
      cb_ZusaFassen.Enabled = False
      cb_ZusaFassen.Checked = False


      ' Stempel schon belegt bei kopieren nach z.B.
      cb_StampKopf.Visible = True
      cb_StampZeil.Visible = True
      lb_StampHead.Visible = True
      lb_StampRow.Visible = True

    End If

  End Sub

  Private Sub StampRow_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
    cb_StampZeil.SelectedIndexChanged

    ' Relies on SelectedIndex never being -1; Load always leaves index 0 or higher.
    cb_StampZeil.Tag = _aStpRowNr(cb_StampZeil.SelectedIndex)

  End Sub

  Private Sub StampHead_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
    cb_StampKopf.SelectedIndexChanged

    cb_StampKopf.Tag = _aStpHeadNr(cb_StampKopf.SelectedIndex)

  End Sub

End Class
