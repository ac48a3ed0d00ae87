' Shows a grid of every property found in the active Inventor document's property sets, with three
' checkbox columns (filter, columns, sort) the user ticks to pick properties. On load it restores
' the window position, reads the three saved selections from the shared config object, then
' attaches to the running Inventor and fills the table, pre-ticking boxes that match saved
' entries. OK writes the ticked rows back under the same three keys and hides the form. Closing
' the form saves its position.
Imports SpeedUp.myLib
Imports SpeedUp.myLib.MyTools
Imports System.Runtime.InteropServices

Namespace myPdfLib.frm
Public Class frm_Select_Props


#Region "Eigene Properties"
    Const CFrmName = "frm_Select_Props"

    ''' <summary>
    ''' Columns are created in BuildDataBase. Indexes 0 to 2 are the checkboxes and 3 to 6 the text
    ''' fields, and AddNewRowBom and Ok_Click both address them by index, so their order must stay
    ''' fixed.
    ''' </summary>
    Private ReadOnly _datTab As New DataTable("PROPS")
    Private _aFltDb As ArrayList
    Private _aColDb As ArrayList
    Private _aSrtDb As ArrayList
    Private ReadOnly _myCfg As myCfgCls

#End Region

    Public Sub New(ByRef myCfg As myLib.myCfgCls)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _myCfg = myCfg

    End Sub

    Private Sub frm_Select_Props_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        PositionSave(Me, frm_Select_Props.CFrmName)
    End Sub

    Private Sub frm_Select_Props_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        PositionLoad(Me, CFrmName)

        ' These arrays must be filled before BuildDataBase, because AddNewRowBom compares every
        ' property against them.
        _aFltDb = _myCfg.ReadXmlArray("PDF_PROPERTY")
        _aColDb = _myCfg.ReadXmlArray("PDF_COL")
        _aSrtDb = _myCfg.ReadXmlArray("PDF_SORT")

        BuildDataBase()

    End Sub

    Private Sub AddNewRowBom(ByVal dat As System.Data.DataTable, ByVal oProp As Inventor.Property)

        Dim newRow As System.Data.DataRow = _datTab.NewRow()

        ' Fill values
        newRow(0) = False
        For Each cItem As Object In _aFltDb
            ' Element 1 of a saved entry is the property Name, because Ok_Click stores
            ' {DisplayName, Name, InternalName, PropId}. Matching is by Name alone, so equal names
            ' in different sets tick each other.
            If cItem(1) = oProp.Name Then
                newRow(0) = True
                Exit For
            End If
        Next

        newRow(1) = False
        For Each cItem As Object In _aColDb
            If cItem(1) = oProp.Name Then
                newRow(1) = True
                Exit For
            End If
        Next

        newRow(2) = False
        For Each cItem As Object In _aSrtDb
            If cItem(1) = oProp.Name Then
                newRow(2) = True
                Exit For
            End If
        Next

        newRow(3) = oProp.DisplayName
        newRow(4) = oProp.Name
        newRow(5) = oProp.Parent.InternalName
        newRow(6) = oProp.PropId

        ' Add row to datatable
        dat.Rows.Add(newRow)

    End Sub

    ''' <summary>
    ''' With a row header of 40 and seven 60-wide columns, the width is 40 + 7*2 + 420 = 474.
    ''' Columns after the three checkboxes become read-only.
    ''' </summary>
    Private Shared Sub BreiteAnSpaltenAnpassen(ByVal dgv As DataGridView)

        dgv.Columns(0).Visible = True

        Dim iBreite As Integer = dgv.RowHeadersWidth + (dgv.Columns.Count * 2)

        For i As Integer = 0 To (dgv.Columns.Count - 1)
            iBreite += dgv.Columns(i).Width
            If i > 2 Then
                dgv.Columns(i).ReadOnly = True
            End If
        Next

        dgv.Width = iBreite

    End Sub

    Private Sub BuildDataBase()

        Try
            Dim oApp As Inventor.Application
            ' GetActiveObject throws when no Inventor instance is running. The Catch below handles
            ' it.
            oApp = CType(Marshal.GetActiveObject("Inventor.Application"), Inventor.Application)

            Dim oDoc As Inventor.Document = oApp.ActiveDocument

            _datTab.Columns.Add(New System.Data.DataColumn("Filter", GetType(Boolean)))
            _datTab.Columns.Add(New System.Data.DataColumn("Spalten", GetType(Boolean)))
            _datTab.Columns.Add(New System.Data.DataColumn("Sortierung", GetType(Boolean)))

            _datTab.Columns.Add(New System.Data.DataColumn("DisplayName"))
            _datTab.Columns.Add(New System.Data.DataColumn("Name"))
            _datTab.Columns.Add(New System.Data.DataColumn("InternalName"))

            _datTab.Columns.Add(New System.Data.DataColumn("PropId"))

            ' With no open document, oDoc is Nothing and this access throws, which also ends in
            ' the message below.
            Dim oPrSets As Inventor.PropertySets = oDoc.PropertySets

            Dim oPrSet As Inventor.PropertySet
            For Each oPrSet In oPrSets

                Dim oProp As Inventor.Property
                For Each oProp In oPrSet
                    AddNewRowBom(_datTab, oProp)
                Next

            Next

            dg_Props.DataSource = _datTab
            dg_Props.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            BreiteAnSpaltenAnpassen(dg_Props)

        Catch ex As Exception
            ' Any failure leaves the grid unbound and empty, yet OK would still save three empty
            ' lists.
            MessageBox.Show("Kein Inventor mit IPT / IAM / IDW gefunden !", "Info ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Ok.Click

        Dim aFlt As New ArrayList
        For Each dRow As System.Data.DataRow In _datTab.Rows
            ' Each row ticked here becomes one four-string entry under PDF_PROPERTY. The two loops
            ' below do the same for columns and sort.
            If dRow(0) = True Then
                aFlt.Add(New String() {CStr(dRow(3)), CStr(dRow(4)), CStr(dRow(5)), CStr(dRow(6))})
            End If
        Next

        Dim aCol As New ArrayList
        For Each dRow As System.Data.DataRow In _datTab.Rows
            If dRow(1) = True Then
                aCol.Add(New String() {CStr(dRow(3)), CStr(dRow(4)), CStr(dRow(5)), CStr(dRow(6))})
            End If
        Next

        Dim aSrt As New ArrayList
        For Each dRow As System.Data.DataRow In _datTab.Rows
            If dRow(2) = True Then
                aSrt.Add(New String() {CStr(dRow(3)), CStr(dRow(4)), CStr(dRow(5)), CStr(dRow(6))})
            End If
        Next

        _myCfg.Dirty = True
        _myCfg.WriteXmlArray("PDF_PROPERTY", aFlt)
        _myCfg.WriteXmlArray("PDF_COL", aCol)
        _myCfg.WriteXmlArray("PDF_SORT", aSrt)
        ' Hide does not raise FormClosed, so the position is saved only when the form is really
        ' closed.
        Me.Hide()

    End Sub

End Class
End Namespace
