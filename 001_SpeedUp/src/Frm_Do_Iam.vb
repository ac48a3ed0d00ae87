' A Windows Forms dialog that gathers options for producing PDFs and related exports from the
' active Inventor assembly. On load it restores the window position, reads the assembly's BOM to
' enable the view choices, fills the filter, printer-set and stamp combo boxes from tables in the
' XML configuration, and restores the user's last selections. Each combo box has a parallel
' ArrayList, and the entry at the same index (a configuration row or table name) is copied into
' the box's Tag when the selection changes. OK and Escape store the final Tags and hide the form,
' so the caller reads the Tags and control states afterwards.
Imports Inventor
Imports System.IO
Imports SpeedUp.myLib
Imports SpeedUp.myPdfLib

Public Class frm_Do_IAM
#Disable Warning BC42105 ' Funktionswerte erreichen möglicherweise nicht das Ende der Funktion, wenn kein Wert zurückgegeben wird.
#Disable Warning BC42105 ' Funktionswerte erreichen möglicherweise nicht das Ende der Funktion, wenn kein Wert zurückgegeben wird.
#Disable Warning BC42105 ' Funktionswerte erreichen möglicherweise nicht das Ende der Funktion, wenn kein Wert zurückgegeben wird.
#Disable Warning BC42105 ' Funktionswerte erreichen möglicherweise nicht das Ende der Funktion, wenn kein Wert zurückgegeben wird.
    Private Const CFrmName As String = "frm_Do_IAM"

    ''' <summary>
    ''' Rows of the PDF_PROPERTY table; column 0 of each row is shown in cb_Flt_Props, and the whole
    ''' row becomes its Tag on OK.
    ''' </summary>
    Private _aDbProp As ArrayList = New ArrayList
    Private _aDbComp As ArrayList = New ArrayList

    ''' <summary>
    ''' Scratch list overwritten for every printer table during load, so only the last table's rows
    ''' remain in it.
    ''' </summary>
    Private _aPdfPrtHelp As ArrayList = New ArrayList
    ''' <summary>
    ''' Index 0 is the "kopieren nach ..." placeholder, then one table name per printer table, so
    ''' each index matches the same index in cb_PdfPrt.Items.
    ''' </summary>
    ReadOnly _aPdfPrtHelpNr As New ArrayList
    Private _aStampRow As ArrayList = New ArrayList
    ''' <summary>
    ''' Index 0 is "keiner", then one stamp table name per entry, aligned with cb_StampRow.Items;
    ''' _aStampHeadNr is built the same way for cb_StampHead.
    ''' </summary>
    ReadOnly _aStampRowNr As New ArrayList
    Private _aStampHead As ArrayList = New ArrayList
    ReadOnly _aStampHeadNr As New ArrayList
    ReadOnly _myCfg As myCfgCls

    Public Sub New(ByRef myCfg As myCfgCls)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _myCfg = myCfg

    End Sub

#Disable Warning BC42105 ' Funktionswerte erreichen möglicherweise nicht das Ende der Funktion, wenn kein Wert zurückgegeben wird.
    Private Sub Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_Ok.Click, bt_ESC.Click
        Try
            ' With no selection, SelectedIndex is -1 and Item throws; this block swallows that
            ' silently and keeps the old Tag, while the next three show a message.
            cb_Flt_Props.Tag = _aDbProp.Item(cb_Flt_Props.SelectedIndex)
        Catch ex As Exception

        End Try
        Try
            cb_Flt_Compa.Tag = _aDbComp.Item(cb_Flt_Compa.SelectedIndex)
        Catch ex As Exception
            MessageBox.Show(" Error in OK 2 - frm_Do_IAM" & ex.Message)
        End Try
        Try
            cb_StampHead.Tag = _aStampHeadNr(cb_StampHead.SelectedIndex)
        Catch ex As Exception
            MessageBox.Show(" Error in OK 3 - frm_Do_IAM" & ex.Message)
        End Try
        Try
            cb_StampRow.Tag = _aStampRowNr(cb_StampRow.SelectedIndex)
        Catch ex As Exception
            MessageBox.Show(" Error in OK 4 - frm_Do_IAM" & ex.Message)
        End Try
        ' Hide rather than Close, so FormClosing does not run here and the instance with its Tags
        ' stays available to the caller.
        Hide()
    End Sub
#Enable Warning BC42105 ' Funktionswerte erreichen möglicherweise nicht das Ende der Funktion, wenn kein Wert zurückgegeben wird.

    Private Sub Enable_ok(sender As Object, e As EventArgs) Handles rb_Struktur.CheckedChanged, rb_ModelData.CheckedChanged, rb_PartOnly.CheckedChanged
        ' OK is allowed unless the property filter is chosen with an empty filter text.
        bt_Ok.Enabled = Not rb_Flt_Prop.Checked OrElse tb_Flt_Props.Text.Length <> 0
    End Sub

    Private Sub Select_Jobs_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saved keys are "IAM" plus the control name, the same keys read back in Load.
        MyTools.PositionSave(Me, CFrmName)
        MyTools.UserValueSave("IAM" & cb_PdfPrt.Name, cb_PdfPrt.Text)
        MyTools.UserValueSave("IAM" & cb_StampHead.Name, cb_StampHead.Text)
        MyTools.UserValueSave("IAM" & cb_StampRow.Name, cb_StampRow.Text)
    End Sub
    Private Sub frm_Do_Iam_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyTools.PositionLoad(Me, CFrmName)
        ToolStripStatusLabel1.Text = "Konfig : " & Path.GetFileName(_myCfg.FullXmlFileName)

        Dim oInventorApplication As Inventor.Application
        Dim oInventorAssemblyDefinition As Inventor.AssemblyDocument
        Dim oInventorBom As Inventor.BOM

        'Attachement to Inventor...
        Try
            ' If Inventor is unavailable or the active document is not an assembly, the cast or
            ' BOM access throws, and the rest of this block is skipped, leaving the designer
            ' defaults.
            oInventorApplication = SpeedUpSrv.InventorApplication
            oInventorAssemblyDefinition = oInventorApplication.ActiveDocument
            oInventorBom = oInventorAssemblyDefinition.ComponentDefinition.BOM

            ' Major version below 21 hides the 3D PDF option; otherwise it is shown.
            If oInventorApplication.SoftwareVersion.Major < 21 Then
                cb_MitPDF3D.Visible = False
            Else
                cb_MitPDF3D.Visible = True
            End If

            cb_OpenFolder.Checked = _myCfg.Pdf.OpenFolder
            cb_ZusaFassen.Checked = _myCfg.Pdf.ZusaFassen

            rb_PartOnly.Enabled = oInventorBom.PartsOnlyViewEnabled
            rb_Struktur.Enabled = oInventorBom.StructuredViewEnabled
            ' The label and picture act as a warning that the BOM needs updating.
            lb_BomAct.Visible = oInventorBom.RequiresUpdate
            pb_BomAct.Visible = oInventorBom.RequiresUpdate
        Catch
        End Try

        'Lade die Filter Listen
        _aDbProp = _myCfg.ReadXmlArray("PDF_PROPERTY")
        cb_Flt_Props.Items.Clear()
        For Each x In _aDbProp
            cb_Flt_Props.Items.Add(x(0))
        Next
        cb_Flt_Props.SelectedIndex = 0

        _aDbComp = _myCfg.ReadXmlArray("PDF_COMPARE")
        cb_Flt_Compa.Items.Clear()
        For Each x In _aDbComp
            cb_Flt_Compa.Items.Add(x(0))
        Next
        cb_Flt_Compa.SelectedIndex = 0


        'im Xml Dokument die Drucker Parameter Listen suchen
        Dim aTableName = _myCfg.Cfg_Tables_Get("PDF_PRT_")
        cb_PdfPrt.Items.Clear()
        cb_PdfPrt.Items.Add("kopieren nach ...")
        ' The placeholder is added to both lists so item indices stay aligned with the table-name
        ' indices.
        _aPdfPrtHelpNr.Add("kopieren nach ...")

        For i = 0 To aTableName.Count - 1
            _aPdfPrtHelp = _myCfg.ReadXmlArray(aTableName(i).ToString)
            ' Each table adds one entry, named by the Satzname column of its first row, while the
            ' table name goes to the same index of _aPdfPrtHelpNr.
            cb_PdfPrt.Items.Add(_aPdfPrtHelp(0)(Pdf.Satzname).ToString) 'So wird das ein Doubletten Filter
            _aPdfPrtHelpNr.Add(aTableName(i))
        Next

        'Default Parameter Satz 
        Dim sTxt = MyTools.UserValueLoad("IAM" & cb_PdfPrt.Name, "")
        ' A saved name that is no longer in the list falls back to the placeholder at index 0.
        If cb_PdfPrt.Items.Contains(sTxt) Then
            cb_PdfPrt.Text = sTxt
        Else
            cb_PdfPrt.SelectedIndex = 0
        End If
        ' The Tag is set here explicitly because assigning Text may not raise SelectedIndexChanged
        ' when the index does not change.
        If cb_PdfPrt.SelectedIndex > 0 Then
            cb_PdfPrt.Tag = _aPdfPrtHelpNr(cb_PdfPrt.SelectedIndex)
        Else
            cb_PdfPrt.SelectedIndex = 0
            cb_PdfPrt.Tag = _aPdfPrtHelpNr(0)
        End If

        ' Vektor vorbereiten
        Dim aTable = _myCfg.Cfg_Tables_Get("PDF_STAMP_")

        cb_StampRow.Items.Clear()
        cb_StampRow.Items.Add("keiner")
        _aStampRowNr.Add("keiner")

        ' The same PDF_STAMP_ tables feed both the row and the head box, so the two lists hold
        ' identical entries.
        For i = 0 To aTable.Count - 1
            _aStampRow = _myCfg.ReadXmlArray(aTable(i).ToString)
            cb_StampRow.Items.Add(_aStampRow(0)(EStampDbCol.Satzname).ToString) 'So wird das ein Doubletten Filter
            _aStampRowNr.Add(aTable(i))
        Next

        sTxt = MyTools.UserValueLoad("IAM" & cb_StampRow.Name, "")
        If sTxt.Length = 0 Then
            cb_StampRow.SelectedIndex = 0
        Else
            Try
                ' Setting Text to a name not in the list leaves SelectedIndex at -1, which the
                ' next line turns into 0 ("keiner").
                cb_StampRow.Text = sTxt
                If cb_StampRow.SelectedIndex < 0 Then cb_StampRow.SelectedIndex = 0
            Catch ex As Exception
                cb_StampRow.SelectedIndex = 0
            End Try
        End If

        cb_StampHead.Items.Clear()
        cb_StampHead.Items.Add("keiner")
        _aStampHeadNr.Add("keiner")

        For i = 0 To aTable.Count - 1
            _aStampHead = _myCfg.ReadXmlArray(aTable(i).ToString)
            cb_StampHead.Items.Add(_aStampHead(0)(EStampDbCol.Satzname).ToString) 'So wird das ein Doubletten Filter
            _aStampHeadNr.Add(aTable(i))
        Next

        sTxt = MyTools.UserValueLoad("IAM" & cb_StampHead.Name, "")
        If sTxt.Length = 0 Then
            cb_StampHead.SelectedIndex = 0
        Else
            Try
                cb_StampHead.Text = sTxt
                If cb_StampHead.SelectedIndex < 0 Then cb_StampHead.SelectedIndex = 0
            Catch ex As Exception
                cb_StampHead.SelectedIndex = 0
            End Try
        End If

    End Sub

    Private Sub cb_PdfPrt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_PdfPrt.SelectedIndexChanged
        cb_PdfPrt.Tag = _aPdfPrtHelpNr(cb_PdfPrt.SelectedIndex)

        ' Everything is first enabled and checked; this overrides the OpenFolder and ZusaFassen
        ' values taken from the configuration in Load.
        cb_MitDXF.Enabled = True
        cb_MitXLS.Enabled = True
        cb_MitSTP.Enabled = True
        cb_MitPDF3D.Enabled = True
        cb_StampHead.Visible = True
        cb_StampRow.Visible = True
        lb_StampHead.Visible = True
        lb_StampRow.Visible = True
        cb_OpenFolder.Enabled = True
        cb_OpenFolder.Checked = True
        cb_ZusaFassen.Enabled = True
        cb_ZusaFassen.Checked = True

        ' Any real printer set disables and clears DXF, XLS, STEP, 3D PDF, open-folder and
        ' combine, while the stamp boxes stay visible; choosing "kopieren nach ..." again
        ' re-enables them with open-folder and combine checked.
        If cb_PdfPrt.Text <> "kopieren nach ..." Then
            cb_MitXLS.Enabled = False
            cb_MitXLS.Checked = False
            cb_MitDXF.Enabled = False
            cb_MitDXF.Checked = False
            cb_OpenFolder.Enabled = False
            cb_OpenFolder.Checked = False
            cb_ZusaFassen.Enabled = False
            cb_ZusaFassen.Checked = False
            cb_MitSTP.Enabled = False
            cb_MitSTP.Checked = False
            cb_MitPDF3D.Enabled = False
            cb_MitPDF3D.Checked = False
            cb_StampHead.Visible = True
            cb_StampRow.Visible = True
            lb_StampHead.Visible = True
            lb_StampRow.Visible = True

        End If
    End Sub

    Private Sub StampHead_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_StampHead.SelectedIndexChanged
        ' Tag receives the stamp table name, or "keiner" at index 0.
        cb_StampHead.Tag = _aStampHeadNr(cb_StampHead.SelectedIndex)
    End Sub
    Private Sub StampRow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_StampRow.SelectedIndexChanged
        cb_StampRow.Tag = _aStampRowNr(cb_StampRow.SelectedIndex)
    End Sub


    Private Sub Flt_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Flt_Select.CheckedChanged, rb_Flt_Prop.CheckedChanged, rb_Flt_Keiner.CheckedChanged
        ' The property list, comparison list and text box are usable only while the property
        ' filter is selected.
        cb_Flt_Props.Enabled = rb_Flt_Prop.Checked
        cb_Flt_Compa.Enabled = rb_Flt_Prop.Checked
        tb_Flt_Props.Enabled = rb_Flt_Prop.Checked
        If rb_Flt_Prop.Checked Then
            bt_Ok.Enabled = tb_Flt_Props.Text.Length <> 0
        Else
            ' Here the property filter is off, so OK is always enabled.
            bt_Ok.Enabled = Not rb_Flt_Prop.Checked
        End If
    End Sub

    Private Sub tb_Flt_Props_TextChanged(sender As Object, e As EventArgs) Handles tb_Flt_Props.TextChanged
        ' Only the text length is checked here, so any non-empty text enables OK.
        bt_Ok.Enabled = tb_Flt_Props.Text.Length <> 0
    End Sub
End Class
