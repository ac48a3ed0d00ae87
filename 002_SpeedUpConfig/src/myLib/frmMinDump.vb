' A dialog that reports its outcome through Tag: Tag starts as "ESC", both OK buttons set "OK"
' before closing, and the Closed handler turns any other value into "ESC", so callers only ever
' read one of these two strings.
Namespace myLib
Public NotInheritable Class frmMinDump

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Tag = "ESC"

    End Sub

    Private Sub Bt_ok_Click(sender As Object, e As EventArgs) Handles bt_ok.Click
        Me.Tag = "OK"
        Me.Close()
    End Sub

    Private Sub Bt_nOk_Click(sender As Object, e As EventArgs) Handles bt_nOk.Click
        Me.Close()
    End Sub

    Private Sub MinDump_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If Not "OK".Equals(Me.Tag) Then
            Me.Tag = "ESC"
        End If
    End Sub

    Private Sub Bt_NurOKay_Click(sender As Object, e As EventArgs) Handles bt_NurOKay.Click
        Me.Tag = "OK"
        Me.Close()
    End Sub
End Class
End Namespace
