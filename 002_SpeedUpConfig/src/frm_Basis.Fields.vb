' Holds the form's state fields and an event-raising command table, and builds the designer
' controls when the form is created.
Imports System.ComponentModel
Imports System.Data
Imports Microsoft.Win32.Registry
Imports System.Management
Imports Microsoft.Office.Interop


Partial Public Class frm_Basis
    Inherits System.Windows.Forms.Form

    Dim _myHeadData As New ArrayList
    Dim _lLoad As Boolean = False
    Dim _lInIConv As Boolean = False

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class respond to this table's events.
    ''' </summary>
    Dim WithEvents _myCmdDb As New DataTable("DIS_CMD")

    Dim _myEditDataSet As New DataSet
    Dim _myEditDataView As New DataView

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
