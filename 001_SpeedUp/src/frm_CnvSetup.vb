' Setup dialog for a converter's settings: it shows and edits template file paths, a complexity
' flag and four mapping tables, all held in the configuration object passed to the constructor. On
' Load, the paths and the flag are copied to controls and the Inventor application is fetched. A
' myCnvLib.myCnv is built from it, and then the four tables are filled from the configuration
' lists. Border and title are two-column old/new lists in DataGridView grids; style and layer are
' four-column DataGrid tables whose combo columns fill their drop-downs when a cell starts
' editing. Path picks and the checkbox write to the configuration at once, while the tables are
' written back only by the OK button, which then hides the form.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.File
Imports System.IO.Directory
Imports System.Windows.Forms
Imports System.Management
Imports System.DirectoryServices
Imports Gurock.SmartInspect
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Soap
Imports Inventor
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.SqlClient
Public Class frm_CnvSetup

    ''' <summary>
    ''' Stores the configuration after the designer setup; every edit on this form, whether
    ''' immediate or on OK, goes into this object, and main_Load reads it, so it must be non-Nothing
    ''' with a filled Cnv.
    ''' </summary>
    Public Sub New(ByRef myCfg As myLib.myCfgCls)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Initialisierungen nach dem InitializeComponent()-Aufruf hinzufügen
        _myCfg = myCfg
    End Sub
    ''' <summary>
    ''' Backing table of the border grid, kept as a field so Save_Border reads what the grid edited;
    ''' its columns are added in BuildDbBorder, so that method must run only once per instance.
    ''' </summary>
    Private ReadOnly _myBorderDb As New DataTable("BRD")
    ''' <summary>
    ''' Backing table of the title grid, filled by BuildDbTitle and read back by Save_Title.
    ''' </summary>
    Private ReadOnly _myTitleDb As New DataTable("TIT")
    ''' <summary>
    ''' Replaced by every GetInventor call, and Nothing after a failed lookup.
    ''' </summary>
    Private _oApp As Inventor.Application

    ''' <summary>
    ''' Built once in main_Load and used here only for Enum2Text, whose texts are the kind names
    ''' compared in the editing handlers.
    ''' </summary>
    Private _myCnv As myCnvLib.myCnv
    Private _myCfg As myLib.myCfgCls

    ''' <summary>
    ''' Labels and the checkbox are filled before the Inventor lookup, and the four Build calls sit
    ''' outside the Try, so paths and tables still appear when the lookup or the converter
    ''' constructor fails.
    ''' </summary>
    Private Sub main_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            lb_ipt.Text = _myCfg.Cnv.IPT
            lb_ipt_s.Text = _myCfg.Cnv.IPT_S
            lb_iam.Text = _myCfg.Cnv.IAM
            lb_iam_s.Text = _myCfg.Cnv.IAM_S
            lb_idw.Text = _myCfg.Cnv.IDW
            ' Setting Checked raises cb_ConvKomplex_CheckedChanged, which writes the same value
            ' straight back to the configuration.
            cb_ConvKomplex.Checked = _myCfg.Cnv.Komplex
            ' The kinds in column 0 of both grids are the texts of myCnv.Enum2Text. Without an
            ' Inventor session the converter stays Nothing, after GetInventor's message.
            GetInventor()
            _myCnv = New myCnvLib.myCnv(_oApp, _myCfg)
        Catch ex As Exception
        End Try
        BuildDbBorder()
        BuildDbTitle()
        BuildDbStyle()
        BuildDBLayer()
        ' The status bar shows the configuration XML file, the same file bt_Db opens in the
        ' editor.
        Me.ToolStripStatusLabel1.Text = _myCfg.FullXmlFileName

    End Sub

    ''' <summary>
    ''' Callback handed to every combo column of both grids; it has no body, so value changes
    ''' trigger nothing here.
    ''' </summary>
    Protected Sub myComboValueChanged(ByVal changingRow As Integer, ByVal Value As Object)

    End Sub

    ''' <summary>
    ''' Raised by each combo column of the style grid when a cell starts editing, it refills that
    ''' column's list. Column 0 gets the list of kinds, any other column gets the style names of the
    ''' kind written in column 0 of the same row, e.g. a row whose kind is Enum2Text(Dimens_Sty)
    ''' gets every name in DimensionStyles.
    ''' </summary>
    Private Sub valueColumn_StyleEditing(sender As Object, e As EventArgs)
        Dim tmp As String
        ' "Art" is a marker rather than a cell value; it is the first Case below, so column 0
        ' never falls into a kind branch.
        If dg_Style.CurrentCell.ColumnNumber = 0 Then
            tmp = "Art"
        Else
            tmp = dg_Style.Item(dg_Style.CurrentCell.RowNumber, 0).ToString

        End If
        TryCast(sender, DatagridConditionalComboboxColumn).ShowComboBox = True
        Dim TmpDbg = True
        If TmpDbg = True Then
            Try
                GetInventor()
                ' ActiveDocument is cast to DrawingDocument, so with a part or assembly active, or
                ' no document, this line or the next throws and the catch shows the message; even
                ' the kind list for column 0 therefore needs an open drawing.
                Dim oDoc As DrawingDocument = _oApp.ActiveDocument
                Dim oStyleMgr As DrawingStylesManager = oDoc.StylesManager
                Dim col As DatagridConditionalComboboxColumn = TryCast(sender, DatagridConditionalComboboxColumn)
                Select Case tmp
                    Case "Art"
                        col.ColumnComboBox.Items.Clear()
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Norm))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.ObjDefault))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.BalloonSty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dimens_Sty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Ba_Sty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Ch_Sty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Or_Sty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Cent_L_Sty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Cent_K_Sty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.HoleTabSty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.FeaCrFrSty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.SurfaceSty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.PartsLtSty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Tabl_C_Sty))
                        col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Tabl_R_Sty))
                    ' Case expressions are compared in order and the first equal text wins; each
                    ' branch clears the list before adding, so it replaces the entries left from
                    ' the previous cell.
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Norm)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As DrawingStandardStyle In oStyleMgr.StandardStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.ObjDefault)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As ObjectDefaultsStyle In oStyleMgr.ObjectDefaultsStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.BalloonSty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As BalloonStyle In oStyleMgr.BalloonStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    ' The four dimension kinds all list the same DimensionStyles collection, just
                    ' as both centre-mark kinds list CentermarkStyles.
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dimens_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As DimensionStyle In oStyleMgr.DimensionStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Ba_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As DimensionStyle In oStyleMgr.DimensionStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Or_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As DimensionStyle In oStyleMgr.DimensionStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Ch_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As DimensionStyle In oStyleMgr.DimensionStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Cent_L_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As CentermarkStyle In oStyleMgr.CentermarkStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Cent_K_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As CentermarkStyle In oStyleMgr.CentermarkStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    ' Leader_Sty and, further down, Text___Sty have branches here but are not
                    ' among the kinds offered for column 0 above.
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Leader_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As LeaderStyle In oStyleMgr.LeaderStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.HoleTabSty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As HoleTableStyle In oStyleMgr.HoleTableStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.FeaCrFrSty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As FeatureControlFrameStyle In oStyleMgr.FeatureControlFrameStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.PartsLtSty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As PartsListStyle In oStyleMgr.PartsListStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.SurfaceSty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As SurfaceTextureStyle In oStyleMgr.SurfaceTextureStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Tabl_C_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As TableStyle In oStyleMgr.TableStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Tabl_R_Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As RevisionTableStyle In oStyleMgr.RevisionTableStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                    Case _myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Text___Sty)
                        col.ColumnComboBox.Items.Clear()
                        For Each tmpStyle As TextStyle In oStyleMgr.TextStyles
                            col.ColumnComboBox.Items.Add(tmpStyle.Name)
                        Next
                End Select
            Catch
                ' Any failure in the block lands here, from a missing session to a non-drawing
                ' document; the list keeps whatever entries it already had at that point.
                MessageBox.Show("Inventor mit IDW wird benötigt ", "Info ...", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Layer-grid counterpart of valueColumn_StyleEditing. Column 0 gets a kind list built without
    ''' Inventor, so it works with no session; every other column lists all layer names of the
    ''' active drawing whatever kind the row holds, so tmp only tells column 0 apart.
    ''' </summary>
    Private Sub valueColumn_LayerEditing(sender As Object, e As EventArgs)
        Dim tmp As String
        If dg_Layer.CurrentCell.ColumnNumber = 0 Then
            tmp = "Art"
        Else
            tmp = dg_Layer.Item(dg_Layer.CurrentCell.RowNumber, 0).ToString
        End If
        TryCast(sender, DatagridConditionalComboboxColumn).ShowComboBox = True
        Dim TmpDbg = True
        If TmpDbg = True Then
            Dim col As DatagridConditionalComboboxColumn = TryCast(sender, DatagridConditionalComboboxColumn)
            If tmp = "Art" Then
                col.ColumnComboBox.Items.Clear()
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.BalloonSty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dimens_Sty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Ba_Sty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Ch_Sty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Dim_Or_Sty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Cent_L_Sty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Cent_K_Sty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.HoleTabSty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.FeaCrFrSty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.SurfaceSty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.PartsLtSty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Tabl_C_Sty))
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Tabl_R_Sty))
                ' Layer__Sty appears only in this list, not in the style grid's kind list.
                col.ColumnComboBox.Items.Add(_myCnv.Enum2Text(myCnvLib.myCnv.eStyleArt.Layer__Sty))
            Else
                Try
                    GetInventor()
                    Dim oDoc As DrawingDocument = _oApp.ActiveDocument
                    Dim oStyleMgr As DrawingStylesManager = oDoc.StylesManager
                    col.ColumnComboBox.Items.Clear()
                    For Each tmpStyle As Layer In oStyleMgr.Layers
                        col.ColumnComboBox.Items.Add(tmpStyle.Name)
                    Next
                Catch
                    MessageBox.Show("Inventor mit IDW wird benötigt ", "Info ...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancel leaves label and configuration unchanged; OK writes the path at once, so closing with
    ''' bt_fertig does not undo it. FilterIndex is 1-based, so 1 preselects the first filter.
    ''' </summary>
    Private Sub IPT_Click(sender As Object, e As EventArgs) Handles bt_ipt.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = _
          "Vorlage IPT (*.ipt)|*.ipt|" & _
          "All Files(*.*)|*.*"

        ofd.FilterIndex = 1
        ' Starts in the process's current directory, not in the folder of the path already shown.
        ofd.InitialDirectory = Environment.CurrentDirectory
        Dim dialogResult As System.Windows.Forms.DialogResult = ofd.ShowDialog()
        If dialogResult = System.Windows.Forms.DialogResult.OK Then
            lb_ipt.Text = ofd.FileName
            _myCfg.Cnv.IPT = ofd.FileName
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as IPT_Click, for lb_ipt_s and Cnv.IPT_S.
    ''' </summary>
    Private Sub IPTS_Click(sender As Object, e As EventArgs) Handles bt_ipt_s.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = _
            "Blech Vorlage IPT (*.ipt)|*.ipt|" & _
            "All Files(*.*)|*.*"

        ofd.FilterIndex = 1
        ofd.InitialDirectory = Environment.CurrentDirectory
        Dim dialogResult As System.Windows.Forms.DialogResult = ofd.ShowDialog()
        If dialogResult = System.Windows.Forms.DialogResult.OK Then
            lb_ipt_s.Text = ofd.FileName
            _myCfg.Cnv.IPT_S = ofd.FileName
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as IPT_Click, for lb_iam and Cnv.IAM.
    ''' </summary>
    Private Sub IAM_Click(sender As Object, e As EventArgs) Handles bt_iam.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = _
            "Vorlage IAM (*.iam)|*.iam|" & _
            "All Files(*.*)|*.*"

        ofd.FilterIndex = 1
        ofd.InitialDirectory = Environment.CurrentDirectory
        Dim dialogResult As System.Windows.Forms.DialogResult = ofd.ShowDialog()
        If dialogResult = System.Windows.Forms.DialogResult.OK Then
            lb_iam.Text = ofd.FileName
            _myCfg.Cnv.IAM = ofd.FileName
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as IPT_Click, for lb_iam_s and Cnv.IAM_S.
    ''' </summary>
    Private Sub IAMS_Click(sender As Object, e As EventArgs) Handles bt_iam_s.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = _
            "Schweiss Vorlage IAM (*.iam)|*.iam|" & _
            "All Files(*.*)|*.*"

        ofd.FilterIndex = 1
        ofd.InitialDirectory = Environment.CurrentDirectory
        Dim dialogResult As System.Windows.Forms.DialogResult = ofd.ShowDialog()
        If dialogResult = System.Windows.Forms.DialogResult.OK Then
            lb_iam_s.Text = ofd.FileName
            _myCfg.Cnv.IAM_S = ofd.FileName
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as IPT_Click, for lb_idw and Cnv.IDW.
    ''' </summary>
    Private Sub IDW_Click(sender As Object, e As EventArgs) Handles bt_IDW.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = _
            "Vorlage IDW (*.idw)|*.idw|" & _
            "All Files(*.*)|*.*"

        ofd.FilterIndex = 1
        ofd.InitialDirectory = Environment.CurrentDirectory
        Dim dialogResult As System.Windows.Forms.DialogResult = ofd.ShowDialog()
        If dialogResult = System.Windows.Forms.DialogResult.OK Then
            lb_idw.Text = ofd.FileName
            _myCfg.Cnv.IDW = ofd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Each item of Cnv.Border is indexed as a pair, old value at 0 and new at 1, e.g. an item
    ''' {"A","B"} becomes the row Alt=A, Neu=B. Any error, such as an item with fewer than two
    ''' entries, is swallowed before the grid is bound, leaving it without data.
    ''' </summary>
    Private Sub BuildDbBorder()
        Try

            _myBorderDb.Columns.Add(New DataColumn("Alt"))
            _myBorderDb.Columns.Add(New DataColumn("Neu"))

            Dim tmp As ArrayList = _myCfg.Cnv.Border
            For Each itm In tmp
                Dim newRow As DataRow = _myBorderDb.NewRow()
                newRow(0) = itm(0)
                newRow(1) = itm(1)
                _myBorderDb.Rows.Add(newRow)
            Next
            ' Binding the field table makes grid edits land in _myBorderDb, which Save_Border
            ' reads back.
            dg_Border.DataSource = _myBorderDb
            dg_Border.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same as BuildDbBorder, for Cnv.Title and _myTitleDb.
    ''' </summary>
    Private Sub BuildDbTitle()
        Try

            _myTitleDb.Columns.Add(New DataColumn("Alt"))
            _myTitleDb.Columns.Add(New DataColumn("Neu"))

            Dim tmp As ArrayList = _myCfg.Cnv.Title
            For Each itm In tmp
                Dim newRow As DataRow = _myTitleDb.NewRow()
                newRow(0) = itm(0)
                newRow(1) = itm(1)
                _myTitleDb.Rows.Add(newRow)
            Next
            dg_Title.DataSource = _myTitleDb
            dg_Title.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds a DataGrid table style of three combo columns and one text column; the combos share
    ''' one callback and one StartedEditing handler, which tells them apart by the current cell's
    ''' column. Each MappingName must equal a column name StyleDB creates, or that column is not
    ''' shown.
    ''' </summary>
    Private Sub BuildDbStyle()
        Dim style As New DataGridTableStyle
        Dim columnChangedCallback As New ComboValueChanged(AddressOf myComboValueChanged)
        Dim comboBoxColumn As New DatagridConditionalComboboxColumn(columnChangedCallback)
        AddHandler comboBoxColumn.StartedEditing, AddressOf valueColumn_StyleEditing
        With comboBoxColumn
            .MappingName = "Art"
            .HeaderText = "Art"
            .Width = 130
            .NullText = ""
        End With
        style.GridColumnStyles.Add(comboBoxColumn)
        Dim comboBoxColumn1 As New DatagridConditionalComboboxColumn(columnChangedCallback)
        AddHandler comboBoxColumn1.StartedEditing, AddressOf valueColumn_StyleEditing
        With comboBoxColumn1
            .MappingName = "Alt"
            .HeaderText = "Alt"
            .Width = 190
            .NullText = ""
        End With
        style.GridColumnStyles.Add(comboBoxColumn1)
        Dim comboBoxColumn2 As New DatagridConditionalComboboxColumn(columnChangedCallback)
        AddHandler comboBoxColumn2.StartedEditing, AddressOf valueColumn_StyleEditing
        With comboBoxColumn2
            .MappingName = "Neu"
            .HeaderText = "Neu"
            .Width = 190
            .NullText = ""
        End With
        style.GridColumnStyles.Add(comboBoxColumn2)
        Dim textBoxColumn2 As New DataGridTextBoxColumn
        With textBoxColumn2
            .MappingName = "Kommentar"
            .HeaderText = "Kommentar"
            .ReadOnly = False
            .Width = 100
            .NullText = ""
        End With
        style.GridColumnStyles.Add(textBoxColumn2)
        ' StyleDB's table is unnamed, matching the table style's default empty MappingName so the
        ' style applies; Clear first drops any earlier style.
        dg_Style.DataSource = StyleDB()
        dg_Style.TableStyles.Clear()
        dg_Style.TableStyles.Add(style)
    End Sub
    ''' <summary>
    ''' Every ExChange item is read at indexes 0 to 3, so each needs at least four entries; with no
    ''' Try here, an exception goes up through BuildDbStyle to main_Load.
    ''' </summary>
    Private Function StyleDB() As DataTable
        Dim myReturn As New DataTable
        myReturn.Columns.Add("Art")
        myReturn.Columns.Add("Alt")
        myReturn.Columns.Add("Neu")
        myReturn.Columns.Add("Kommentar")
        Dim tmp As ArrayList = _myCfg.Cnv.ExChange
        For Each itm In tmp
            myReturn.Rows.Add(New Object() {itm(0), itm(1), itm(2), itm(3)})
        Next
        Return myReturn
    End Function

    ''' <summary>
    ''' Same layout as BuildDbStyle, with valueColumn_LayerEditing as handler; a Nothing from
    ''' LayerDb leaves the grid without data.
    ''' </summary>
    Private Sub BuildDBLayer()
        Dim style As New DataGridTableStyle
        Dim columnChangedCallback As New ComboValueChanged(AddressOf myComboValueChanged)
        Dim comboBoxColumn As New DatagridConditionalComboboxColumn(columnChangedCallback)
        AddHandler comboBoxColumn.StartedEditing, AddressOf valueColumn_LayerEditing
        With comboBoxColumn
            .MappingName = "Art"
            .HeaderText = "Art"
            .Width = 130
            .NullText = ""
        End With
        style.GridColumnStyles.Add(comboBoxColumn)
        Dim comboBoxColumn1 As New DatagridConditionalComboboxColumn(columnChangedCallback)
        AddHandler comboBoxColumn1.StartedEditing, AddressOf valueColumn_LayerEditing
        With comboBoxColumn1
            .MappingName = "Alt"
            .HeaderText = "Alt"
            .Width = 190
            .NullText = ""
        End With
        style.GridColumnStyles.Add(comboBoxColumn1)
        Dim comboBoxColumn2 As New DatagridConditionalComboboxColumn(columnChangedCallback)
        AddHandler comboBoxColumn2.StartedEditing, AddressOf valueColumn_LayerEditing
        With comboBoxColumn2
            .MappingName = "Neu"
            .HeaderText = "Neu"
            .Width = 190
            .NullText = ""
        End With
        style.GridColumnStyles.Add(comboBoxColumn2)
        Dim textBoxColumn2 As New DataGridTextBoxColumn
        With textBoxColumn2
            .MappingName = "Kommentar"
            .HeaderText = "Kommentar"
            .ReadOnly = False
            .Width = 100
            .NullText = ""
        End With
        style.GridColumnStyles.Add(textBoxColumn2)
        dg_Layer.DataSource = LayerDb()
        dg_Layer.TableStyles.Clear()
        dg_Layer.TableStyles.Add(style)
    End Sub
    ''' <summary>
    ''' Same shape as StyleDB for Cnv.ExLayer; on error it shows the message and returns Nothing, so
    ''' Save_Layer later finds no table and reports its own error.
    ''' </summary>
    Private Function LayerDb() As DataTable
        Try
            Dim myReturn As New DataTable
            myReturn.Columns.Add("Art")
            myReturn.Columns.Add("Alt")
            myReturn.Columns.Add("Neu")
            myReturn.Columns.Add("Kommentar")
            Dim tmp As ArrayList = _myCfg.Cnv.ExLayer
            For Each itm In tmp
                myReturn.Rows.Add(New Object() {itm(0), itm(1), itm(2), itm(3)})
            Next
            Return myReturn
        Catch ex As Exception
            MessageBox.Show("Error in LayerDb : " + ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Writes straight to the configuration, so the flag is kept even when the form is left with
    ''' bt_fertig.
    ''' </summary>
    Private Sub cb_ConvKomplex_CheckedChanged(sender As Object, e As EventArgs) Handles cb_ConvKomplex.CheckedChanged
        _myCfg.Cnv.Komplex = cb_ConvKomplex.Checked
    End Sub
    ''' <summary>
    ''' Takes the running session (in the add-in the host's application, in the setup program the
    ''' one GetActiveObject finds) and never starts one. On failure _oApp becomes Nothing, and callers
    ''' must expect their next access to throw.
    ''' </summary>
    Private Sub GetInventor()
        Try
            _oApp = SpeedUpSrv.InventorApplication
        Catch
            _oApp = Nothing
            MessageBox.Show("Kein Inventor gefunden")
        End Try
    End Sub

    ''' <summary>
    ''' Each save has its own Try, so a failing table shows its message and the others are still
    ''' written. Hide instead of Close keeps this instance with its tables, and Load does not run
    ''' again when it is shown once more.
    ''' </summary>
    Private Sub bt_Ok_Click(sender As Object, e As EventArgs) Handles bt_Ok.Click
        Save_Title()
        Save_Border()
        Save_Style()
        Save_Layer()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Hides without saving the four tables; paths and the checkbox were already written when
    ''' changed, and unsaved grid edits stay in this instance's tables.
    ''' </summary>
    Private Sub Fertig_Click(sender As Object, e As EventArgs) Handles bt_fertig.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Rebuilds Cnv.Title from _myTitleDb as two-string arrays in row order. CStr of an empty
    ''' (DBNull) cell throws, so such a row aborts the whole save, the message appears and Title
    ''' keeps its previous list.
    ''' </summary>
    Private Sub Save_Title()
        Try
            Dim myReturn As New ArrayList
            Dim enumerator As IEnumerator = _myTitleDb.Rows.GetEnumerator()
            While enumerator.MoveNext()
                Dim tmpStr As String()
                Dim r As DataRow = CType(enumerator.Current, DataRow)
                tmpStr = New String() {CStr(r(0)), CStr(r(1))}
                myReturn.Add(tmpStr)
            End While
            _myCfg.Cnv.Title = myReturn

        Catch ex As Exception
            MessageBox.Show("Error in Save_Title : " + ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Same as Save_Title, from _myBorderDb into Cnv.Border.
    ''' </summary>
    Private Sub Save_Border()
        Try
            Dim myReturn As New ArrayList
            Dim enumerator As IEnumerator = _myBorderDb.Rows.GetEnumerator()
            While enumerator.MoveNext()
                Dim tmpStr As String()
                Dim r As DataRow = CType(enumerator.Current, DataRow)
                tmpStr = New String() {CStr(r(0)), CStr(r(1))}
                myReturn.Add(tmpStr)
            End While
            _myCfg.Cnv.Border = myReturn

        Catch ex As Exception
            MessageBox.Show("Error in Save_Border : " + ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the grid's bound table back, so rows added or changed in dg_Style are included; the
    ''' result is a list of four-string arrays in the layout StyleDB reads.
    ''' </summary>
    Private Sub Save_Style()
        Try
            Dim myReturn As New ArrayList
            Dim mydatatbl As DataTable = DirectCast(dg_Style.DataSource, DataTable)
            Dim rowEnumerator As IEnumerator = mydatatbl.Rows.GetEnumerator()
            While rowEnumerator.MoveNext()
                Dim myRow As DataRow = CType(rowEnumerator.Current, DataRow)
                Dim tmpDaten(3) As String

                ' The row is pre-filled with empty strings. An empty cell (DBNull) is saved as ""
                ' and the other cells of that row keep their values.
                tmpDaten = {"", "", "", ""}
                Try
                    tmpDaten(0) = myRow.Item(0).ToString()
                    tmpDaten(1) = myRow.Item(1).ToString()
                    tmpDaten(2) = myRow.Item(2).ToString()
                    tmpDaten(3) = myRow.Item(3).ToString()
                Catch ex As Exception
                End Try
                myReturn.Add(tmpDaten)
            End While
            _myCfg.Cnv.ExChange = myReturn
        Catch ex As Exception
            MessageBox.Show("Error in Save_Style : " + ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same as Save_Style for dg_Layer into Cnv.ExLayer; when LayerDb returned Nothing, mydatatbl
    ''' is Nothing, the outer catch shows the message and ExLayer keeps its old list.
    ''' </summary>
    Private Sub Save_Layer()
        Try
            Dim myReturn As New ArrayList
            Dim mydatatbl As DataTable = DirectCast(dg_Layer.DataSource, DataTable)
            Dim rowEnumerator As IEnumerator = mydatatbl.Rows.GetEnumerator()
            While rowEnumerator.MoveNext()
                Dim myRow As DataRow = CType(rowEnumerator.Current, DataRow)
                Dim tmpDaten(3) As String

                tmpDaten = {"", "", "", ""}
                Try
                    tmpDaten(0) = myRow.Item(0).ToString()
                    tmpDaten(1) = myRow.Item(1).ToString()
                    tmpDaten(2) = myRow.Item(2).ToString()
                    tmpDaten(3) = myRow.Item(3).ToString()
                Catch ex As Exception
                End Try
                myReturn.Add(tmpDaten)
            End While
            _myCfg.Cnv.ExLayer = myReturn
        Catch ex As Exception
            MessageBox.Show("Error in Save_Layer : " + ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the template whose path lb_idw shows, visible in the session; the label and Cnv.IDW
    ''' are set together, so both hold the same path. Errors such as a missing file are swallowed,
    ''' and a missing session shows only GetInventor's message.
    ''' </summary>
    Private Sub PictureBox5_Click(sender As Object, e As EventArgs) Handles PictureBox5.Click
        Try
            ' connect to Inventor session
            GetInventor()
            ' open the document
            _oApp.Documents.Open(lb_idw.Text, True)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Same as PictureBox5_Click, for the path in lb_iam_s.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        Try
            ' connect to Inventor session
            GetInventor()
            ' open the document
            _oApp.Documents.Open(lb_iam_s.Text, True)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Same as PictureBox5_Click, for the path in lb_iam.
    ''' </summary>
    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Try
            ' connect to Inventor session
            GetInventor()
            ' open the document
            _oApp.Documents.Open(lb_iam.Text, True)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Same as PictureBox5_Click, for the path in lb_ipt_s.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Try
            ' connect to Inventor session
            GetInventor()
            ' open the document
            _oApp.Documents.Open(lb_ipt_s.Text, True)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Same as PictureBox5_Click, for the path in lb_ipt.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Try
            ' connect to Inventor session
            GetInventor()
            ' open the document
            _oApp.Documents.Open(lb_ipt.Text, True)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Opens the XML editor modally on the configuration file and disposes it afterwards, since
    ''' ShowDialog leaves the form undisposed; nothing on this form is reloaded from the file
    ''' afterwards, so the grids keep their current contents.
    ''' </summary>
    Private Sub bt_Db_Click(sender As System.Object, e As System.EventArgs) Handles bt_Db.Click
        Dim tmp As New myLib.xmlEditForm
        tmp.Filename = _myCfg.FullXmlFileName
        tmp.Tabelle = ""
        tmp.ShowDialog()
        tmp.Dispose()
    End Sub
End Class
