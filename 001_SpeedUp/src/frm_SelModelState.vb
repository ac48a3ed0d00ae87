' Shows a dialog listing the model state names of one Inventor document in a grid, and filters
' that list as the user types. On load, the names are copied into a one-column DataTable whose
' DataView is bound to the grid. Each text change rebuilds the view's RowFilter from the
' semicolon-separated search terms.
Imports System.Windows.Forms.DataGridView
Imports System.Collections
Imports SpeedUp.myLib

Public Class frm_SelModelState


    ''' <summary>
    ''' Holds the one table whose column COL01 gets one row per model state name; the grid header
    ''' and the search filter both rely on that column name.
    ''' </summary>
    Private _myStateDataSet As New DataSet
    Private _myStateDataView As New DataView
    Private tbsuche As myLib.MyAutoComplete


    Private _myCfg As myCfgCls
    Private _myIncDoc As Inventor.Document

    Public Sub New(ByRef myCfg As myCfgCls, myInvDoc As Inventor.Document)
        InitializeComponent()
        Me._myCfg = myCfg
        Me._myIncDoc = myInvDoc
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DocumentListFill()
    End Sub


    Private Sub tb_Suche_TextChanged(sender As Object, e As EventArgs) Handles tb_Suche.TextChanged
        SucheEingabe()
    End Sub

    Public Sub DocumentListFill()
        Dim liste As New System.Collections.ArrayList
        Dim ModelStates As Inventor.ModelStates

        Dim newDataColumn As New DataColumn
        Dim newDataRow As DataRow

        Try
            _myStateDataSet.Clear()   ' First, Clear dataset.
            _myStateDataSet.Tables.Add()

            ' Format the Database columns/fields.
            newDataColumn.ColumnName = "COL01"
            _myStateDataSet.Tables(0).Columns.Add(newDataColumn)

            ' ComponentDefinition is resolved at run time on the stored document; if that fails,
            ' the catch reports it and the grid stays unbound.
            ModelStates = _myIncDoc.ComponentDefinition.ModelStates

            ''fill the listbox

            For Each modelstat As Inventor.ModelState In ModelStates


                newDataRow = _myStateDataSet.Tables(0).NewRow
                newDataRow.Item("COL01") = modelstat.Name
                _myStateDataSet.Tables(0).Rows.Add(newDataRow)

            Next



            _myStateDataView.Table = _myStateDataSet.Tables(0)
            dg_Liste.DataSource = _myStateDataView
            dg_Liste.Columns(0).HeaderText = "Modelstate"
            ' Created only after the grid is bound, so a failed load leaves tbsuche Nothing, which
            ' the Leave handler checks for.
            tbsuche = New MyAutoComplete(tb_Suche, True)
        Catch ex As Exception
            MessageBox.Show("Fehler in LOAD State Modul - DocumentListFill " & ex.Message)
        End Try
    End Sub



    Private Sub SucheEingabe()

        Try

            Dim sSuchString As String = " COL01 like '%#SUCHE#%' "
            Dim aTemp() As String
            aTemp = tb_Suche.Text.Split(";")

            Dim sSuchest As String
            ' Terms are joined with and, so a row must contain every term; e.g. typing Var[1]
            ' gives a condition of the form like '%Var[[]1[]]%'.
            sSuchest = "( " & sSuchString.Replace("#SUCHE#", EscapeLike(aTemp(0))) & " )"
            If aTemp.Count > 1 Then
                For Each s As String In aTemp
                    sSuchest = sSuchest & "and ( " & sSuchString.Replace("#SUCHE#", EscapeLike(s)) & " )"
                Next
            End If


            Dim nView As DataView = dg_Liste.DataSource
            dg_Liste.RowHeadersVisible = False
            nView.AllowDelete = False
            nView.AllowEdit = False
            nView.AllowNew = False

            nView.RowFilter = sSuchest

            dg_Liste.DataSource = nView

        Catch ex As Exception
            MessageBox.Show("Fehler im SQL Such Statement " & ex.Message, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub tb_Suche_Leave(sender As Object, e As EventArgs) Handles tb_Suche.Leave
        If tbsuche IsNot Nothing Then tbsuche.Add(tb_Suche)
    End Sub

    ''' <summary>
    ''' Bracketing [, ], * and % makes DataView LIKE match them literally, and doubling the
    ''' apostrophe keeps the term inside its quoted literal.
    ''' </summary>
    Private Function EscapeLike(s As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In s
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

End Class
