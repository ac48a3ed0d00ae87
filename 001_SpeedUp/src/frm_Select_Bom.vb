''' <summary>
''' Shows the BOM table in a grid where only column 0 can be edited, and only in rows whose column 6
''' is true. Those cells turn green and the rest turn red. The form is sized to fit the visible
''' columns. Its position is restored on load and saved on close. Colouring is reapplied after each
''' header click, and the print button hides the form instead of closing it.
''' </summary>
Public Class frm_Select_Bom
    Private Const cFrmName As String = "frm_Select_Bom"
    ''' <summary>
    ''' Must have at least eight columns, with a boolean in column 6, because the helpers index
    ''' columns 0 to 7 directly.
    ''' </summary>
    Public _myBomDb As New DataTable("BOM")

    Private Sub frm_Select_Bom_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        myLib.MyTools.PositionSave(Me, cFrmName)
    End Sub

    Private Sub frm_SelectBom_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        myLib.MyTools.PositionLoad(Me, cFrmName)

        dgdBom.DataSource = _myBomDb
        ' Auto-sizing comes before measuring so that each column's Width reflects the displayed
        ' cells.
        dgdBom.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        'Spalten anpassen
        BreiteAnSpaltenAnpassen(dgdBom)
        'Zellen anzeigen anpassen
        CellAnpassen(dgdBom)

    End Sub

    Private Sub BreiteAnSpaltenAnpassen(ByVal dgv As DataGridView)
        dgv.Columns(0).Visible = True
        dgv.Columns(1).Visible = False
        dgv.Columns(2).Visible = False
        dgv.Columns(3).Visible = False
        dgv.Columns(6).Visible = False
        dgv.Columns(7).Visible = False

        ' Allows 2 pixels for every column, hidden ones too. With a 41-pixel row header and 8
        ' columns, the width starts at 57.
        Dim FormBreite As Integer = dgv.RowHeadersWidth + (dgv.Columns.Count * 2)

        For j = 0 To dgv.Columns.Count - 1

            If dgv.Columns(j).Visible Then
                FormBreite += dgv.Columns(j).Width
            End If

            If j > 0 Then
                dgv.Columns(j).ReadOnly = True
            End If

        Next

        Me.ClientSize = New Size(FormBreite, Me.ClientSize.Height)


    End Sub
    Private Sub CellAnpassen(ByVal dgv As DataGridView)

        For j = 0 To dgv.Rows.Count - 1
            ' Setting the fore colour equal to the back colour hides the cell's text.
            If dgv.Rows(j).Cells(6).Value = True Then
                dgv.Rows(j).Cells(0).ReadOnly = False
                dgv.Rows(j).Cells(0).Style.BackColor = Color.GreenYellow
                dgv.Rows(j).Cells(0).Style.ForeColor = Color.GreenYellow
            Else
                dgv.Rows(j).Cells(0).ReadOnly = True
                dgv.Rows(j).Cells(0).Style.BackColor = Color.Red
                dgv.Rows(j).Cells(0).Style.ForeColor = Color.Red
            End If
        Next

    End Sub



    Private Sub Druck_Click(sender As Object, e As EventArgs) Handles bt_Druck.Click
        Me.Hide()
    End Sub

    Private Sub dgdBom_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgdBom.ColumnHeaderMouseClick
        CellAnpassen(dgdBom)
    End Sub
End Class
