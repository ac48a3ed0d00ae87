' Lists every file reference reachable from the active Inventor document in a searchable grid. The
' read button takes the active document from SpeedUpSrv. It then walks the document's referenced
' file descriptors depth first through NextAddRow and AddRow, writing one row of 21 text columns
' per descriptor into _myPartTable. The table is shown through _myFileDataView, whose RowFilter is
' rebuilt from the search box on every text change, so filtering only acts once the table is
' bound. A mouse-down on a row stores its full path, which the context menu item then opens in
' Explorer.
Imports System
Imports System.Data
Imports System.Char
Imports System.Math
Imports System.IO
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Runtime.InteropServices

Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports Gurock.SmartInspect

Imports System.Drawing.Printing
Imports System.ComponentModel
Imports SpeedUp.myLib
Imports SpeedUp.myLib.ModAllgemein
Imports SpeedUp.MDIVBaddIn.CommVars

Imports Inventor
Imports Inventor.Document
Imports Inventor.ObjectCollection
Imports Inventor.ApprenticeServerComponent

Public Class FrmAnalyse

    ''' <summary>
    ''' View bound to the grid; its RowFilter carries the search, while _myPartTable keeps all rows.
    ''' </summary>
    Private ReadOnly _myFileDataView As New DataView
    ''' <summary>
    ''' Holds one row per reference in columns COL00 to COL20; rows are added by AddRow and not
    ''' cleared in this form.
    ''' </summary>
    Private _myPartTable As DataTable
    ''' <summary>
    ''' Wraps tb_Suche; supplies the last search text and is handed the text when the box is left.
    ''' </summary>
    Private _tbsuche As myLib.MyAutoComplete

    Private Const ConstBildName As String = "Bild"

    Private _oInvApp As Inventor.Application = Nothing

    ''' <summary>
    ''' Column positions in each row, shared by AddRow, the grid cell lookup and the _cHeader order.
    ''' Fullname is 0 and the rest count up to FileSave = 20, so Max equals FileSave and an array
    ''' sized by Max has 21 slots, one per COL column.
    ''' </summary>
    Public Enum eSpalte
        Max = 20
        Fullname = 0
        Dateiname
        Dateierweiterung
        FileExist
        FileReadOnly
        DocumentFound
        DifferentDocument
        DocumentType
        ReferenceStatus
        ReferenceDisabled
        ReferencedLevelOfDetail
        ReferenceInternalNameDifferent
        ReferenceLocationDifferent
        ReferenceMissing
        ReferenceReplaced
        ReferenceSuppressed
        FileDirty
        NeedsMigrating
        RequiresUpdate
        FileCreate
        FileSave
    End Enum
    ''' <summary>
    ''' Full path of the last row pressed with the mouse; while it is empty the menu item does
    ''' nothing.
    ''' </summary>
    Private _cDateiClicked As String = ""
    ''' <summary>
    ''' Header texts assigned to grid columns by position, 21 entries in eSpalte order.
    ''' </summary>
    Private ReadOnly _cHeader() As String = {"Datei (Komplett)",
                                             "Dateiname",
                                             "Ext.",
                                             "Datei auf Platte",
                                             "Readonly",
                                             "DocumentFound",
                                             "DifferentDocument",
                                             "DocumentType",
                                             "ReferenceStatus",
                                             "ReferenceDisabled",
                                             "ReferencedLevelOfDetail",
                                             "ReferenceInternalNameDifferent",
                                             "ReferenceLocationDifferent",
                                             "ReferenceMissing",
                                             "ReferenceReplaced",
                                             "ReferenceSuppressed",
                                             "Dirty",
                                             "NeedsMigrating",
                                             "RequiresUpdate",
                                             "Erstellt",
                                             "gespeichert"}

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _tbsuche = New myLib.MyAutoComplete(Me.tb_Suche, True)
        Me.tb_Suche.Visible = False


        Me.bt_Read.Visible = True

        ' Built only once per form; ix runs 0 to 20, giving 21 columns whose names COL00 to COL20
        ' the search filter depends on.
        If IsNothing(_myPartTable) Then
            _myPartTable = New DataTable With {.TableName = "IAMLST"}
            For ix As Integer = 0 To 20
                Dim myColumn As New DataColumn With {.ColumnName = "COL" & ix.ToString("00")}
                _myPartTable.Columns.Add(myColumn)
            Next
        End If

    End Sub

    Private Sub Read_Click(sender As Object, e As EventArgs) Handles bt_Read.Click


        Me.DataGrid.Invalidate()

        ' The running Inventor is the one the add-in was loaded into.
        _oInvApp = SpeedUpSrv.InventorApplication
        Dim oActDoc = _oInvApp.ActiveDocument
        ' Without an open document nothing is read and the button stays visible.
        If IsNothing(oActDoc) Then Exit Sub

        ' A document with no references shows a message instead of an empty grid, and the read
        ' button stays available.
        If oActDoc.ReferencedFileDescriptors.Count > 0 Then

            NextAddRow(oActDoc)

            ' Setting DataSource to Nothing before binding the view again makes the grid rebuild
            ' its columns and rows from the filled table.
            _myFileDataView.Table = _myPartTable
            Me.DataGrid.DataSource = Nothing
            Me.DataGrid.Update()
            Me.DataGrid.Refresh()
            Me.DataGrid.Parent.Refresh()

            Me.DataGrid.DataSource = _myFileDataView

            ' Headers are matched to columns by position; the empty Catch skips any column beyond
            ' the 21 entries of _cHeader instead of failing.
            Dim i As Integer = 0
            For Each spx As DataGridViewColumn In Me.DataGrid.Columns
                Try
                    spx.HeaderText = _cHeader(i)
                    i += 1
                Catch ex As Exception

                End Try
            Next

            ' Clearing the box first means that assigning a non-empty last value changes the text,
            ' which raises TextChanged and applies that search to the new rows.
            Me.tb_Suche.Text = ""
            Me.tb_Suche.Text = _tbsuche.LastValue

            Me.DataGrid.Invalidate()

            ' After a successful read the button is hidden and searching takes its place, so
            ' reading happens once per form.
            Me.tb_Suche.Visible = True
            Me.bt_Read.Visible = False

        Else
            MessageBox.Show("Keine Referenzen enthalten !")
        End If

    End Sub


    ''' <summary>
    ''' Walks the reference tree depth first: each descriptor gets a row, then its loaded document
    ''' is walked the same way. A file referenced from two documents therefore appears once per
    ''' reference, and descriptors without a ReferencedDocument add a row but are not descended
    ''' into.
    ''' </summary>
    Public Sub NextAddRow(oActDoc As Document)

        Dim lCount As Long = 0
        For Each oRfdDoc As ReferencedFileDescriptor In oActDoc.ReferencedFileDescriptors
            Call AddRow(oRfdDoc)

            If Not IsNothing(oRfdDoc.ReferencedDocument) Then
                Call NextAddRow(oRfdDoc.ReferencedDocument)
            End If

        Next

    End Sub
    Private Sub AddRow(oRfdDoc As ReferencedFileDescriptor)

        ' Sized by eSpalte.Max = 20, so indexes 0 to 20 give 21 values, one for each table column.
        Dim strRow(eSpalte.Max) As String

        Dim lReadOnly As Boolean = False

        strRow(eSpalte.Fullname) = oRfdDoc.FullFileName

        strRow(eSpalte.Dateiname) = IO.Path.GetFileName(oRfdDoc.FullFileName)
        strRow(eSpalte.Dateierweiterung) = IO.Path.GetExtension(oRfdDoc.FullFileName).Replace(".", "")
        strRow(eSpalte.FileExist) = FmtDatei(IO.File.Exists(oRfdDoc.FullFileName))

        ' The read-only attribute is only read for files that exist; for missing files it stays
        ' False and shows as ' - '.
        If IO.File.Exists(oRfdDoc.FullFileName) Then
            lReadOnly = ((IO.File.GetAttributes(oRfdDoc.FullFileName) And IO.FileAttributes.ReadOnly) <> 0)
        End If

        ' Placeholders come first, so columns that need the loaded document still hold '-' when
        ' ReferencedDocument is Nothing.
        strRow(eSpalte.DocumentFound) = "nein"
        strRow(eSpalte.DifferentDocument) = "nein"
        strRow(eSpalte.DocumentType) = "-"
        strRow(eSpalte.ReferenceStatus) = "-"

        strRow(eSpalte.FileReadOnly) = "-"

        strRow(eSpalte.FileDirty) = "-"
        strRow(eSpalte.NeedsMigrating) = "-"
        strRow(eSpalte.RequiresUpdate) = "-"
        strRow(eSpalte.FileCreate) = "-"
        strRow(eSpalte.FileSave) = "-"

        If Not IsNothing(oRfdDoc.ReferencedDocument) Then strRow(eSpalte.DocumentFound) = "ja"
        strRow(eSpalte.DifferentDocument) = Fmt(oRfdDoc.DifferentDocument)
        strRow(eSpalte.DocumentType) = oRfdDoc.DocumentType.ToString
        strRow(eSpalte.ReferenceStatus) = FmtRefStat(oRfdDoc.ReferenceStatus)
        strRow(eSpalte.FileReadOnly) = Fmt(lReadOnly)

        ' Dirty, migration, update and version columns come from the opened document and are only
        ' filled when it is loaded.
        If Not IsNothing(oRfdDoc.ReferencedDocument) Then
            strRow(eSpalte.FileDirty) = FmtDrity(oRfdDoc.ReferencedDocument.Dirty)
            strRow(eSpalte.NeedsMigrating) = FmtMig(oRfdDoc.ReferencedDocument.NeedsMigrating)
            strRow(eSpalte.RequiresUpdate) = Fmt(oRfdDoc.ReferencedDocument.RequiresUpdate)


            strRow(eSpalte.FileCreate) = oRfdDoc.ReferencedDocument.SoftwareVersionCreated.DisplayName
            strRow(eSpalte.FileSave) = oRfdDoc.ReferencedDocument.SoftwareVersionSaved.DisplayName

        End If


        strRow(eSpalte.ReferenceDisabled) = CStr(oRfdDoc.DocumentDescriptor.ReferenceDisabled)

        ' If reading the level of detail throws, the exception is swallowed and that slot stays
        ' Nothing, leaving the cell without a value.
        Try
            strRow(eSpalte.ReferencedLevelOfDetail) = FmtDetail(oRfdDoc.DocumentDescriptor.ReferencedLevelOfDetail)
        Catch ex As Exception

        End Try

        strRow(eSpalte.ReferenceInternalNameDifferent) = Fmt(oRfdDoc.DocumentDescriptor.ReferenceInternalNameDifferent)
        strRow(eSpalte.ReferenceLocationDifferent) = Fmt(oRfdDoc.DocumentDescriptor.ReferenceLocationDifferent)
        strRow(eSpalte.ReferenceMissing) = Fmt(oRfdDoc.DocumentDescriptor.ReferenceMissing)
        strRow(eSpalte.ReferenceReplaced) = Fmt(oRfdDoc.DocumentDescriptor.ReferenceReplaced)
        strRow(eSpalte.ReferenceSuppressed) = Fmt(oRfdDoc.DocumentDescriptor.ReferenceSuppressed)


        ' The String array is passed as the values of Rows.Add, filling COL00 to COL20 in order.
        _myPartTable.Rows.Add(strRow)
    End Sub

    ''' <summary>
    ''' False shows as ' - ' with surrounding spaces, which differs from the '-' placeholders set in
    ''' AddRow.
    ''' </summary>
    Private Function Fmt(lWert As Boolean) As String
        Dim lReturn As String = " - "
        If lWert = True Then lReturn = "ja"

        Return lReturn
    End Function
    Private Function FmtDrity(lWert As Boolean) As String
        Dim lReturn As String = " - "
        If lWert = True Then lReturn = "Dirty"

        Return lReturn
    End Function
    Private Function FmtMig(lWert As Boolean) As String
        Dim lReturn As String = " - "
        If lWert = True Then lReturn = "NeedMig"

        Return lReturn
    End Function

    ''' <summary>
    ''' A missing file shows as '!! nein !!' rather than ' - '.
    ''' </summary>
    Private Function FmtDatei(lWert As Boolean) As String

        If lWert = True Then
            Return "ja"
        End If

        Return "!! nein !!"
    End Function

    ''' <summary>
    ''' Any status not listed returns 'xxx'.
    ''' </summary>
    Private Function FmtRefStat(lWert As ReferenceStatusEnum) As String
        Dim lReturn As String = "xxx"
        Select Case lWert
            Case ReferenceStatusEnum.kMissingReference : lReturn = "kMissingReference"
            Case ReferenceStatusEnum.kOutOfDateReference : lReturn = "kOutOfDateReference"
            Case ReferenceStatusEnum.kReplacedReference : lReturn = "kReplacedReference"
            Case ReferenceStatusEnum.kUnknownReference : lReturn = "kUnknownReference"
            Case ReferenceStatusEnum.kUpToDateReference : lReturn = "kUpToDateReference"
        End Select

        Return lReturn
    End Function

    ''' <summary>
    ''' Starts from the enum's own ToString, so values not listed still get a name.
    ''' </summary>
    Private Function FmtDetail(lWert As LevelOfDetailEnum) As String
        Dim lReturn As String = lWert.ToString
        Select Case lWert
            Case LevelOfDetailEnum.kAllComponentsSuppressedLevelOfDetail : lReturn = "kAllComponentsSuppressedLevelOfDetail"
            Case LevelOfDetailEnum.kAllContentSuppressedLevelOfDetail : lReturn = "kAllContentSuppressedLevelOfDetail"
            Case LevelOfDetailEnum.kAllPartsSuppressedLevelOfDetail : lReturn = "kAllPartsSuppressedLevelOfDetail"
            Case LevelOfDetailEnum.kCustomLevelOfDetail : lReturn = "kCustomLevelOfDetail"
            Case LevelOfDetailEnum.kLastActiveLevelOfDetail : lReturn = "kLastActiveLevelOfDetail"
            Case LevelOfDetailEnum.kMasterLevelOfDetail : lReturn = "kMasterLevelOfDetail"
            Case LevelOfDetailEnum.kSandboxLevelOfDetail : lReturn = "kSandboxLevelOfDetail"
            Case LevelOfDetailEnum.kSubstituteLevelOfDetail : lReturn = "kSubstituteLevelOfDetail"
            Case LevelOfDetailEnum.kTransientLevelOfDetail : lReturn = "kTransientLevelOfDetail"

        End Select
        Return lReturn
    End Function

    Public Sub Xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx(cDateiname As String)


    End Sub


    ''' <summary>
    ''' A click on a row (the right click that opens the context menu too) remembers its file for
    ''' 'öffne Ordner'.
    ''' </summary>
    Private Sub DataGrid_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGrid.CellMouseDown
        ' Header clicks report row index -1 and leave the stored path unchanged.
        If e.RowIndex >= 0 Then
            _cDateiClicked = CStr(Me.DataGrid.Rows(e.RowIndex).Cells(eSpalte.Fullname).Value)
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click


        If _cDateiClicked.Length > 0 Then
            ' The /select switch opens the containing folder with the file highlighted.
            Process.Start("explorer.exe", "/select," & _cDateiClicked)
        End If
    End Sub

    Private Sub tb_Suche_TextChanged(sender As Object, e As EventArgs) Handles tb_Suche.TextChanged

        Try

            ' Before the first read the grid has no columns and the filter is skipped.
            If Me.DataGrid.ColumnCount = 0 Then Exit Sub

            ' Template for one term: COL01 and every later column are tested with LIKE, while
            ' COL00, the full path, is left out. For 21 columns this ORs COL01 through COL20.
            Dim SqlFilter As String = "COL01 like '%#SUCHE#%'  "


            For ix As Integer = 2 To Me.DataGrid.ColumnCount - 1
                SqlFilter = SqlFilter & " OR COL" & ix.ToString("00") & " like '%#SUCHE#%' "
            Next

            ' Terms separated by ';' must each match some column. With two or more terms, every
            ' term, the first again included, is ANDed onto the first; quotes are doubled so they
            ' stay inside the literal. For example, 'ipt;nein' keeps rows where some column
            ' contains 'ipt' and some column contains 'nein'.
            Dim strArr() As String = Me.tb_Suche.Text.Split(";")

            Dim lSqlfilterStatment = "( " & SqlFilter.Replace("#SUCHE#", strArr(0).Replace("'", "''")) & " )"

            If strArr.Count > 1 Then
                For Each xx As String In strArr
                    lSqlfilterStatment = lSqlfilterStatment & "and ( " & SqlFilter.Replace("#SUCHE#", xx.Replace("'", "''")) & " )"
                Next
            End If

            Dim oDataview As DataView = Me.DataGrid.DataSource
            ' The filter is set on the bound view, so _myPartTable keeps every row; the view is
            ' also locked against edits, deletes and new rows.
            Me.DataGrid.RowHeadersVisible = False

            With oDataview
                .AllowDelete = False
                .AllowEdit = False
                .AllowNew = False
                .RowFilter = lSqlfilterStatment
            End With

            DataGrid.DataSource = oDataview
        Catch ex As Exception

            ' A term that makes the filter expression invalid is reported here instead of
            ' propagating out of the handler.
            MessageBox.Show("Fehler im SQL Such Statement " & ex.Message, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


    End Sub

    ''' <summary>
    ''' Leaving the box hands its current text to _tbsuche, first through Add and then Save.
    ''' </summary>
    Private Sub tb_Suche_Leave(sender As Object, e As EventArgs) Handles tb_Suche.Leave
        _tbsuche.Add(Me.tb_Suche)
        _tbsuche.Save(Me.tb_Suche)

    End Sub
End Class
