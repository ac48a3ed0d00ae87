' Lists library parts read from an XML data file in a grid, narrows the list through a search box,
' and starts a file drag of the selected part so it can be dropped elsewhere. On load,
' DocumentListFill reads the data set and the configured column layout, and each change of the
' search text rebuilds the view's row filter in SucheEingabe. A mouse-down on a row records a
' small drag box. Leaving that box with the left button held calls Set_ClsVars on the selection,
' then drags the built file path if the assembly is marked saved and the file exists. The
' iPartFullname setter does the reverse, looking up a data row from a full path, and both
' Set_ClsVars overloads fill the same fields the public properties expose.
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Collections.Specialized
Imports SpeedUp.SpeedUp

''' <summary>
''' Klasse für die Anzeige der iParts unter Bibliotheksroot die als Standard gelten
''' </summary>
Public Class frm_SelectBibo

    ''' <summary>
    ''' Filled from the library XML; its first table feeds both the grid view and the row lookup in
    ''' the iPartFullname setter.
    ''' </summary>
    Private _myDragDropDataSet As New System.Data.DataSet
    ''' <summary>
    ''' View on that first table; the grid binds to it and SucheEingabe sets its RowFilter, so
    ''' searching changes what the grid shows without touching the table rows.
    ''' </summary>
    Private _myDragDropDataView As New System.Data.DataView

    ''' <summary>
    ''' Replaced by a new list from the IPARTS_VAR entry on every DocumentListFill, so a reference
    ''' taken earlier through VariantenPropertyData keeps the old list.
    ''' </summary>
    Private _myVarData As New ArrayList

    Private _ciPartFullFileName As String
    Private _cVarianteFullFileName As String

    ''' <summary>
    ''' Set from TOCHTER_PFAD and TOCHTER_NAME by Set_ClsVars; exposed read-only.
    ''' </summary>
    Private _cVarianteEvalFile As String
    Private _cVarianteEvalPfad As String

    Private _cBrowserName As String

    Private _lDropAktiv As Boolean
    Private _cDropFullFileName As String = ""
    Private _cDropBrowsername As String = ""
    Private _lDropKindAktiv As Boolean

    Private _IsNotSavedIAM As Boolean

    Private tbsuche As myLib.MyAutoComplete
    Private _myCfg As myLib.myCfgCls


    ''' <summary>
    ''' Drag threshold around the mouse-down point; Rectangle.Empty means the press was not on a row
    ''' and no drag may start.
    ''' </summary>
    Private dragBoxFromMouseDown As Rectangle
    ''' <summary>
    ''' Row hit by the last mouse-down, -1 outside rows; dg_Liste_DragDrop removes the row at this
    ''' index.
    ''' </summary>
    Private rowIndexFromMouseDown As Integer
    Private rowIndexOfItemUnderMouseToDrop As Integer

#Region "Eigenschaften"
    Public Property DropBrowsername() As String
        Get
            Return _cDropBrowsername
        End Get
        Set(ByVal Value As String)
            _cDropBrowsername = Value
        End Set
    End Property
    Public Property DropFullFileName() As String
        Get
            Return _cDropFullFileName
        End Get
        Set(ByVal Value As String)
            _cDropFullFileName = Value
        End Set
    End Property
    Public ReadOnly Property VariantenPropertyData() As ArrayList
        Get
            Return _myVarData
        End Get
    End Property
    Public Property NotSavedIAM() As Boolean
        Get
            Return _IsNotSavedIAM
        End Get
        Set(ByVal Value As Boolean)
            _IsNotSavedIAM = Value
        End Set
    End Property
    Public Property DropAktiv() As Boolean
        Get
            Return _lDropAktiv
        End Get
        Set(ByVal Value As Boolean)
            ' Switching the flag off also clears both drop names; Set_ClsVars and the
            ' iPartFullname setter write the field directly, so the names are not cleared there.
            _lDropAktiv = Value
            If Not _lDropAktiv Then
                _cDropFullFileName = ""
                _cDropBrowsername = ""
            End If
        End Set
    End Property
    Public Property DropKindAktiv() As Boolean
        Get
            Return _lDropKindAktiv
        End Get
        Set(ByVal Value As Boolean)
            _lDropKindAktiv = Value
        End Set
    End Property

    Public ReadOnly Property root() As String
        Get
            Return _myCfg.Bib.BiboRoot
        End Get
    End Property
    Public Property iPartFullFileName() As String
        Get
            Return _ciPartFullFileName
        End Get
        Set(ByVal Value As String)
            _ciPartFullFileName = Value
        End Set
    End Property
    Public ReadOnly Property iPart() As String
        Get
            Return System.IO.Path.GetFileNameWithoutExtension(_ciPartFullFileName)
        End Get
    End Property
    ''' <summary>
    ''' If GetDirectoryName throws on the stored path, the property gives "" instead of an
    ''' exception.
    ''' </summary>
    Public ReadOnly Property iPartPfad() As String
        Get
            Dim cPath As String
            Try
                cPath = System.IO.Path.GetDirectoryName(_ciPartFullFileName)
            Catch ex As Exception
                cPath = ""
            End Try

            Return cPath
        End Get
    End Property
    Public ReadOnly Property iPartFileName() As String
        Get
            Dim cFileName As String
            Try
                cFileName = System.IO.Path.GetFileName(_ciPartFullFileName)
            Catch ex As Exception
                cFileName = ""
            End Try
            Return cFileName
        End Get
    End Property
    Public Property VarianteFullFileName() As String
        Get
            Return _cVarianteFullFileName
        End Get
        Set(ByVal Value As String)
            _cVarianteFullFileName = Value
        End Set
    End Property
    Public ReadOnly Property Variante() As String
        Get
            Return System.IO.Path.GetFileNameWithoutExtension(_cVarianteFullFileName)
        End Get
    End Property
    ''' <summary>
    ''' Unlike iPartPfad and iPartFileName, these Variante getters have no catch, so a path the Path
    ''' methods reject raises to the caller.
    ''' </summary>
    Public ReadOnly Property VariantePfad() As String
        Get
            Return System.IO.Path.GetDirectoryName(_cVarianteFullFileName)
        End Get
    End Property
    Public ReadOnly Property VarianteFileName() As String
        Get
            Return System.IO.Path.GetFileName(_cVarianteFullFileName)
        End Get
    End Property
    Public ReadOnly Property VarianteEvalFile() As String
        Get
            Return _cVarianteEvalFile
        End Get
    End Property
    Public ReadOnly Property VarianteEvalPfad() As String
        Get
            Return _cVarianteEvalPfad
        End Get
    End Property
    Public Property BrowserName() As String
        Get
            Return _cBrowserName
        End Get
        Set(ByVal Value As String)
            _cBrowserName = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the same field as iPartFullFileName; the setter does not store the value
    ''' but resolves it against the data set, filling every field through Set_ClsVars or clearing
    ''' the path on no match.
    ''' </summary>
    Public Property iPartFullname() As String
        Get
            Return _ciPartFullFileName
        End Get
        Set(value As String)
            Dim cMutterName As String
            Dim cMutterPfad As String

            cMutterName = System.IO.Path.GetFileName(value)
            cMutterPfad = System.IO.Path.GetDirectoryName(value)
            ' Strips the library root so the rest matches the relative form in MUTTER_PFAD, e.g.
            ' root "C:\Bib" and value "C:\Bib\Norm\M8.ipt" give name "M8.ipt" and path "\Norm".
            cMutterPfad = cMutterPfad.Replace(_myCfg.Bib.BiboRoot, "")

            ' Single quotes are doubled for the DataTable.Select expression, so a name like
            ' Teil'A.ipt is searched as 'Teil''A.ipt'.
            Dim cSuchString As String = "MUTTER_NAME = '" & cMutterName.Replace("'", "''") & _
                "' AND MUTTER_PFAD = '" & cMutterPfad.Replace("'", "''") & "'"
            Dim rSelRow() As System.Data.DataRow
            rSelRow = _myDragDropDataSet.Tables(0).Select(cSuchString)
            ' With several matching rows only the first counts, because GetRowValue reads
            ' rSelRow(0).
            If Not rSelRow.Count = 0 Then
                Set_ClsVars(rSelRow)
            Else
                ' Unlike the DropAktiv setter, the drop names are left unchanged here.
                _lDropAktiv = False
                MessageBox.Show("Inventor Datei nicht in der Datenbank! " & vbNewLine &
                                value, "Speedup Nachricht ...", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                myInvLib.myInvTools.SendToInfoWnd("Inventor Datei nicht in der Datenbank!" & vbNewLine &
                                                  value)

                ' An empty path marks that no part is selected after a failed lookup.
                _ciPartFullFileName = ""

            End If

        End Set
    End Property

#End Region

    ''' <summary>
    ''' The config object supplies the library root, the data file path, the column layout file and
    ''' the search template used below.
    ''' </summary>
    Public Sub New(ByRef myCfg As myLib.myCfgCls)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _myCfg = myCfg
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        DocumentListFill()
    End Sub

    Private Sub tb_Suche_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_Suche.TextChanged
        SucheEingabe()
    End Sub

    Private Sub dg_Liste_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg_Liste.MouseMove
        ' A drag starts only while the left button is held and the pointer has left the box
        ' recorded in dg_Liste_MouseDown.
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            If dragBoxFromMouseDown <> Rectangle.Empty AndAlso _
                Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                If Not _IsNotSavedIAM Then                                       'wenn die Baugruppe gespeichert ist
                    ' Reads the grid's selected rows, not the row under the pointer, and needs at
                    ' least one selected row because the overload reads index 0.
                    Set_ClsVars(dg_Liste.SelectedRows)

                    Dim myDataObject As New DataObject
                    ' Add files to drag.
                    Dim fileList As New StringCollection()
                    fileList.Add(_ciPartFullFileName)
                    ' A file drop list lets the target receive the part as an ordinary file path.
                    myDataObject.SetFileDropList(fileList)

                    ' Dragdrop für File - kopieren und verknüpfen zulassen
                    If System.IO.File.Exists(_ciPartFullFileName) Then
                        myInvLib.myInvTools.SendToInfoWnd("Drop ...")
                        myInvLib.myInvTools.SendToInfoWnd("Drop iPart             " & _ciPartFullFileName)

                        ' DoDragDrop blocks until the drop finishes or is cancelled; only copy and
                        ' link are offered.
                        dg_Liste.DoDragDrop((myDataObject), DragDropEffects.Copy Or DragDropEffects.Link)
                    Else
                        myInvLib.myInvTools.SendToInfoWnd("Drop ...")
                        myInvLib.myInvTools.SendToInfoWnd("Inventor Datei nicht vorhanden ! " & _ciPartFullFileName)

                        SpeedUpSrv.InventorApplication.StatusBarText = "Inventor Datei nicht vorhanden ! " & _ciPartFullFileName
                        MessageBox.Show("Inventor Datei nicht vorhanden ! " & _ciPartFullFileName, "SpeedUp Info ...", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else                                                             'wenn die Baugruppe noch nicht gespeichert ist (Neu)
                    MessageBox.Show("Baugruppe bitte erst speichern !", "SpeedUp Info ...", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub
    Sub Set_ClsVars(ByVal rSelRow As DataGridViewSelectedRowCollection)

        Dim cMutterPfad As Object
        Dim cMutterName As Object

        Dim cTochterPfad As Object
        Dim cTochterName As Object

        Dim cBrowserName As Object
        Dim cArt As Object
        Dim rHead As DataGridViewCellCollection

        ' Only the first selected row is used.
        rHead = rSelRow(0).Cells

            cMutterPfad = rHead("MUTTER_PFAD").Value
            cMutterName = rHead("MUTTER_NAME").Value

            cTochterPfad = rHead("TOCHTER_PFAD").Value
            cTochterName = rHead("TOCHTER_NAME").Value

            cBrowserName = rHead("KOPF").Value
            cArt = rHead("ART").Value

            Dim cBiboRoot As String
            cBiboRoot = _myCfg.Bib.BiboRoot

            ' Trimmed path and name are joined under the root, e.g. "C:\Bib" & " \Norm " & "\" &
            ' "M8.ipt" gives "C:\Bib\Norm\M8.ipt".
            _ciPartFullFileName = cBiboRoot & cMutterPfad.ToString.TrimEnd.TrimStart &
                                    "\" & cMutterName.ToString.TrimEnd.TrimStart
            _cVarianteEvalPfad = cTochterPfad.ToString
            _cVarianteEvalFile = cTochterName.ToString
            _cBrowserName = cBrowserName.ToString

            ' USER enables dropping, NORM and IPT disable it; any other ART value leaves the flag
            ' as the previous selection set it.
            Select Case cArt
                Case "NORM"
                    _lDropAktiv = False
                Case "USER"
                    _lDropAktiv = True
                Case "IPT"
                    _lDropAktiv = False
            End Select

    End Sub
    ''' <summary>
    ''' Same field mapping as the grid overload, but for rows from DataTable.Select, read by column
    ''' name through GetRowValue.
    ''' </summary>
    Sub Set_ClsVars(ByVal rSelRow() As System.Data.DataRow)

        Dim cMutterPfad As Object
        Dim cMutterName As Object

        Dim cTochterPfad As Object
        Dim cTochterName As Object

        Dim cBrowserName As Object
        Dim cArt As Object

        ' A column missing from the table yields "" rather than an exception.
        cMutterPfad = GetRowValue(rSelRow, "MUTTER_PFAD")
        cMutterName = GetRowValue(rSelRow, "MUTTER_NAME")

        cTochterPfad = GetRowValue(rSelRow, "TOCHTER_PFAD")
        cTochterName = GetRowValue(rSelRow, "TOCHTER_NAME")

        cBrowserName = GetRowValue(rSelRow, "KOPF")
        cArt = GetRowValue(rSelRow, "ART")

        Dim cBiboRoot As String
        cBiboRoot = _myCfg.Bib.BiboRoot

        _ciPartFullFileName = cBiboRoot & cMutterPfad.ToString.TrimEnd.TrimStart &
                                "\" & cMutterName.ToString.TrimEnd.TrimStart

        _cVarianteEvalPfad = cTochterPfad
        _cVarianteEvalFile = cTochterName
        _cBrowserName = cBrowserName.ToString

        Select Case cArt
            Case "NORM"
                _lDropAktiv = False
            Case "USER"
                _lDropAktiv = True
            Case "IPT"
                _lDropAktiv = False
        End Select

    End Sub

    ''' <summary>
    ''' Walks the columns of the first row's table and returns that row's value for the first column
    ''' whose name matches exactly, or "" if none matches; the array must hold at least one row.
    ''' </summary>
    Private Function GetRowValue(ByVal rSelRow() As DataRow, ByVal cName As String) As String
        Dim cRowVal As String = ""
        For i = 0 To rSelRow(0).Table.Columns.Count - 1
            If rSelRow(0).Table.Columns(i).ColumnName = cName Then
                cRowVal = rSelRow(0)(i).ToString

                Exit For
            End If
        Next

        Return cRowVal

    End Function
    Private Sub dg_Liste_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dg_Liste.MouseDown
        ' Kriterium um zu überprüfen ob ein dragdrop aktiviert wird ...
        rowIndexFromMouseDown = dg_Liste.HitTest(e.X, e.Y).RowIndex
        ' Example: with a 4x4 DragSize and a press at (100,50), the box is (98,48) to (102,52), so
        ' moving 2 pixels or more starts a drag.
        If rowIndexFromMouseDown <> -1 Then
            ' Remember the point where the mouse down occurred. 
            ' The DragSize indicates the size that the mouse can move 
            ' before a drag event should be started.                
            Dim dragSize As Size = SystemInformation.DragSize

            ' Create a rectangle using the DragSize, with the mouse position being
            ' at the center of the rectangle.
            dragBoxFromMouseDown = New Rectangle(New Point(e.X - (dragSize.Width / 2), _
                           e.Y - (dragSize.Height / 2)), dragSize)
        Else
            ' Reset the rectangle if the mouse is not over an item in the ListBox.
            dragBoxFromMouseDown = Rectangle.Empty
        End If
    End Sub
    Private Sub dg_Liste_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles dg_Liste.DragOver
        ' Every drag over the grid reports Move, so dg_Liste_DragDrop takes its Move branch.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub dg_Liste_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles dg_Liste.DragDrop
        Dim clientPoint As Point = dg_Liste.PointToClient(New Point(e.X, e.Y))
        ' Drop coordinates come in screen space and are converted before the hit test; -1 means
        ' the drop was not on a row.
        rowIndexOfItemUnderMouseToDrop = dg_Liste.HitTest(clientPoint.X, clientPoint.Y).RowIndex

        If e.Effect = DragDropEffects.Move Then

            ' Moves the dragged row object to the drop index, using the index saved at mouse-down
            ' as the source.
            Dim rowToMove As DataGridViewRow = TryCast(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
            dg_Liste.Rows.RemoveAt(rowIndexFromMouseDown)
            dg_Liste.Rows.Insert(rowIndexOfItemUnderMouseToDrop, rowToMove)

            MessageBox.Show("Wie kommt das ???")
        End If
    End Sub


#Region "Modul Funktionen"

    Sub DocumentListFill()

        Dim aValues As New ArrayList
        Dim myXMlEdit As myLib.xmlEditHelper

        Try

            Try
                ' Clear empties the rows so a repeated call does not append duplicates to the
                ' existing tables.
                _myDragDropDataSet.Clear()
                _myDragDropDataSet.ReadXml(_myCfg.Bib.BibliotheksPfad)

                ' Only the first table of the file is shown and searched.
                _myDragDropDataView.Table = _myDragDropDataSet.Tables(0)
                dg_Liste.DataSource = _myDragDropDataView
            Catch ex2 As Exception
                MessageBox.Show("Fehler in LOAD Bibo Modul - DocumentListFill - open DB " & ex2.Message)
            End Try


            myXMlEdit = New myLib.xmlEditHelper(_myCfg.FullXmlFileName)

            ' IPARTS_VAR and IPARTS_INV come from the separate configuration XML, not from the
            ' library data file.
            _myVarData = myXMlEdit.ReadXmlArray2("IPARTS_VAR")
            aValues = myXMlEdit.ReadXmlArray("IPARTS_INV")

            ' Every column is hidden first; only those named in IPARTS_INV become visible below.
            For j = 0 To dg_Liste.Columns.Count - 1
                dg_Liste.Columns(j).Visible = False
            Next

            For Each cc As DataGridViewColumn In dg_Liste.Columns
                If cc.DataPropertyName = "IMG1" Then
                    Dim imagecol As DataGridViewImageColumn
                    ' Zoom scales each image to fit its cell while keeping its aspect ratio.
                    imagecol = cc
                    imagecol.ImageLayout = DataGridViewImageCellLayout.Zoom
                    ' Accessibility properties
                    imagecol.Description = "Normal image layout"
                End If
            Next

            ' Each record holds field name, display title and an optional width.
            For Each aRecord As String() In aValues
                Dim FieldName As String = aRecord(0)
                Dim fieldTitle As String = aRecord(1)

                Dim FieldWidth As Long = 50
                Try
                    ' A missing third entry or a non-numeric width throws here and leaves the
                    ' default of 50.
                    FieldWidth = aRecord(2)


                Catch ex As Exception
                    'Wenn nicht vorhanden ist, ist es mir wurscht
                End Try

                For j = 0 To dg_Liste.Columns.Count - 1
                    ' Columns headed ID stay hidden even if IPARTS_INV lists them before this
                    ' check reaches them in the loop.
                    If dg_Liste.Columns(j).HeaderText = "ID" Then
                        dg_Liste.Columns(j).Visible = False
                    End If

                    ' HeaderText of generated columns starts as the data column name; after
                    ' renaming to the title, a later record naming the same field no longer
                    ' matches.
                    If dg_Liste.Columns(j).HeaderText = FieldName Then
                        dg_Liste.Columns(j).HeaderText = fieldTitle
                        dg_Liste.Columns(j).Width = FieldWidth
                        dg_Liste.Columns(j).Visible = True
                        Exit For
                    End If
                Next

            Next

            ' Created last, so tb_Suche_Leave does nothing until the list has been filled.
            tbsuche = New myLib.MyAutoComplete(tb_Suche, True)


        Catch ex As Exception
            MessageBox.Show("Fehler in LOAD Bibo Modul - DocumentListFill " & ex.Message)
        End Try

    End Sub

    Private Sub SucheEingabe()

        Dim myDatView As System.Data.DataView
        Dim cSearch As String

        Dim werte As String()

        Try

            cSearch = _myCfg.Bib.SearchInv
            ' Entries separated by ";" are combined with AND.
            werte = tb_Suche.Text.Split(";")

            Dim SearchStr As String

            ' Each term fills #SUCHE# in the configured template; for "a;b" the loop runs over
            ' both a and b after the first term, giving "( T(a) )and ( T(a) )and ( T(b) )", where
            ' T is the template.
            SearchStr = "( " & cSearch.Replace("#SUCHE#", werte(0)) & " )"

            If werte.Count > 1 Then
                For Each item In werte
                    SearchStr = SearchStr & "and ( " & cSearch.Replace("#SUCHE#", item) & " )"
                Next
            End If

            ' If the view was never bound, DataSource is Nothing and the property access below
            ' throws into the catch.
            myDatView = dg_Liste.DataSource
            dg_Liste.RowHeadersVisible = False
            myDatView.AllowDelete = False
            myDatView.AllowEdit = False
            myDatView.AllowNew = False

            ' A filter the DataView cannot parse, such as text with an odd quote, throws here and
            ' keeps the previous filter.
            myDatView.RowFilter = SearchStr

            dg_Liste.DataSource = myDatView

        Catch ex As Exception
            MessageBox.Show("Fehler im SQL Such Statement " & ex.Message, "Fehler ...", _
              MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

    Private Sub tb_Suche_Leave(sender As Object, e As EventArgs) Handles tb_Suche.Leave
        ' The helper exists only after DocumentListFill has reached its end without error.
        If tbsuche IsNot Nothing Then
            tbsuche.Add(tb_Suche)
        End If
    End Sub
End Class
