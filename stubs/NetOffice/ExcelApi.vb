' Stand-in of NetOffice Excel (NetOffice.ExcelApi in ExcelApi.dll): an Excel application whose
' workbooks and worksheets keep their cells in memory, so values written to a sheet are read back
' unchanged until the workbook is closed. No Excel window is shown.

Namespace NetOffice.ExcelApi

    ''' <summary>
    ''' The Excel application. DisplayAlerts and Visible are kept as settings only.
    ''' </summary>
    Public Class Application

        Public Property DisplayAlerts As Boolean = True
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks()

    End Class

    ''' <summary>
    ''' The open workbooks of an application.
    ''' </summary>
    Public Class Workbooks

        Private ReadOnly _list As New List(Of Workbook)

        ''' <summary>
        ''' A new workbook with one empty worksheet.
        ''' </summary>
        Public Function Add() As Workbook
            Dim oBook As New Workbook(Me)
            _list.Add(oBook)
            Return oBook
        End Function

        Friend Sub Remove(oBook As Workbook)
            _list.Remove(oBook)
        End Sub

    End Class

    ''' <summary>
    ''' A workbook; Close drops it and its cells.
    ''' </summary>
    Public Class Workbook

        Private ReadOnly _books As Workbooks

        Friend Sub New(oBooks As Workbooks)
            _books = oBooks
            Worksheets = New Sheets()
            Worksheets.Add(New Worksheet())
        End Sub

        Public ReadOnly Property Worksheets As Sheets

        Public Sub Close()
            _books.Remove(Me)
        End Sub

    End Class

    ''' <summary>
    ''' The sheets of a workbook, by 1-based index.
    ''' </summary>
    Public Class Sheets

        Private ReadOnly _list As New List(Of Worksheet)

        Friend Sub Add(oSheet As Worksheet)
            _list.Add(oSheet)
        End Sub

        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                Return _list(CInt(index) - 1)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A worksheet; its cells are kept by row and column.
    ''' </summary>
    Public Class Worksheet

        Friend ReadOnly Werte As New Dictionary(Of Long, Object)

        ''' <summary>All cells of the sheet; <c>Cells(row, column)</c> is one cell (1-based).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A cell range given by its top left cell. Value reads and writes that cell; an empty cell
    ''' reads as Nothing.
    ''' </summary>
    Public Class Range

        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer

        Friend Sub New(oSheet As Worksheet, lRow As Integer, lCol As Integer)
            _sheet = oSheet
            _row = lRow
            _col = lCol
        End Sub

        ''' <summary>The cell rowIndex/columnIndex (1-based) counted from this range's top left cell.</summary>
        Default Public ReadOnly Property Item(rowIndex As Object, columnIndex As Object) As Range
            Get
                Return New Range(_sheet, _row + CInt(rowIndex) - 1, _col + CInt(columnIndex) - 1)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim oWert As Object = Nothing
                _sheet.Werte.TryGetValue(Schluessel, oWert)
                Return oWert
            End Get
            Set(value As Object)
                If value Is Nothing Then
                    _sheet.Werte.Remove(Schluessel)
                Else
                    _sheet.Werte(Schluessel) = value
                End If
            End Set
        End Property

        Private ReadOnly Property Schluessel As Long
            Get
                Return CLng(_row) << 20 Or _col
            End Get
        End Property

    End Class

End Namespace
