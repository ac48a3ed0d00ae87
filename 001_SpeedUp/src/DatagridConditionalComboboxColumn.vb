''' <summary>
''' Called when the combo box of a DatagridConditionalComboboxColumn changed the value of a cell.
''' </summary>
Public Delegate Sub ComboValueChanged(ByVal changingRow As Integer, ByVal value As Object)

''' <summary>
''' Text column of a DataGrid that can edit its cells with a combo box. Each edit first raises
''' StartedEditing; a handler that sets ShowComboBox = True (and fills ColumnComboBox) gets the
''' combo box over the cell for this edit, otherwise the cell is edited as text. A changed value is
''' written to the row on commit and reported through the ComboValueChanged callback.
''' </summary>
Public Class DatagridConditionalComboboxColumn
    Inherits DataGridTextBoxColumn

#Region "Var"
    Private ReadOnly _valueChanged As ComboValueChanged
    Private WithEvents _comboBox As ComboBox
    Private WithEvents _dataGrid As DataGrid
    ''' <summary>
    ''' True while a cell is edited through the combo box.
    ''' </summary>
    Private _comboEdit As Boolean = False
#End Region

    ''' <summary>
    ''' Raised at the start of every cell edit, before the editor is shown.
    ''' </summary>
    Public Event StartedEditing(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New(ByVal valueChanged As ComboValueChanged)
        MyBase.New()
        _valueChanged = valueChanged
        _comboBox = New ComboBox With {
            .Visible = False,
            .DropDownStyle = ComboBoxStyle.DropDown
        }
    End Sub

#Region "Properties"
    ''' <summary>
    ''' The combo box shown over the cell; its items are the choices.
    ''' </summary>
    Public ReadOnly Property ColumnComboBox As ComboBox
        Get
            Return _comboBox
        End Get
    End Property

    ''' <summary>
    ''' Set in StartedEditing to edit the cell with the combo box. It is cleared when that edit
    ''' ends.
    ''' </summary>
    Public Property ShowComboBox As Boolean = False
#End Region

#Region "DataGridColumnStyle"
    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        If _comboBox.Parent IsNot Nothing Then _comboBox.Parent.Controls.Remove(_comboBox)
        _dataGrid = value
        If value IsNot Nothing Then value.Controls.Add(_comboBox)
    End Sub

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle,
                                 ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)

        RaiseEvent StartedEditing(Me, EventArgs.Empty)

        If Not ShowComboBox OrElse [readOnly] OrElse Me.ReadOnly Then
            ShowComboBox = False
            MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
            Exit Sub
        End If

        _comboEdit = True
        Dim oWert As Object = GetColumnValueAtRow(source, rowNum)
        _comboBox.Text = If(oWert Is Nothing OrElse IsDBNull(oWert), "", oWert.ToString)

        If cellIsVisible Then
            _comboBox.Bounds = New Rectangle(bounds.X, bounds.Y, bounds.Width, _comboBox.Height)
            _comboBox.Visible = True
            _comboBox.BringToFront()
            _comboBox.Focus()
        Else
            _comboBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the text of the combo box into the row; a changed value is reported through the
    ''' callback with the row number.
    ''' </summary>
    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        If Not _comboEdit Then Return MyBase.Commit(dataSource, rowNum)

        Dim oAlt As Object = GetColumnValueAtRow(dataSource, rowNum)
        Dim cAlt As String = If(oAlt Is Nothing OrElse IsDBNull(oAlt), "", oAlt.ToString)
        Dim cNeu As String = _comboBox.Text

        ComboEnde()

        If cNeu <> cAlt Then
            SetColumnValueAtRow(dataSource, rowNum, cNeu)
            If _valueChanged IsNot Nothing Then _valueChanged(rowNum, cNeu)
        End If
        Return True
    End Function

    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        If _comboEdit Then
            ComboEnde()
        Else
            MyBase.Abort(rowNum)
        End If
    End Sub

    Protected Overrides Sub ConcedeFocus()
        MyBase.ConcedeFocus()
        _comboBox.Visible = False
    End Sub
#End Region

#Region "ComboBox"
    ''' <summary>
    ''' Tells the grid that the cell was changed, so leaving it commits the value.
    ''' </summary>
    Private Sub _comboBox_TextChanged(sender As Object, e As EventArgs) Handles _comboBox.TextChanged
        If _comboEdit AndAlso _comboBox.Visible Then ColumnStartedEditing(_comboBox)
    End Sub

    Private Sub _comboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles _comboBox.SelectionChangeCommitted
        If _comboEdit Then ColumnStartedEditing(_comboBox)
    End Sub

    ''' <summary>
    ''' The combo box would stay where the cell was, so it is hidden when the grid scrolls.
    ''' </summary>
    Private Sub _dataGrid_Scroll(sender As Object, e As EventArgs) Handles _dataGrid.Scroll
        If _comboEdit Then _comboBox.Visible = False
    End Sub

    Private Sub ComboEnde()
        _comboEdit = False
        ShowComboBox = False
        _comboBox.Visible = False
    End Sub
#End Region

End Class
