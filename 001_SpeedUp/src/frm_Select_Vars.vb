' Fills ten labels from the configuration's "PDF_ASK" list and keeps the window position between
' uses.
Imports SpeedUp.myLib

Public Class frm_Select_Vars
    Private Const CFrmName As String = "frm_AskVars"
    Private ReadOnly _myCfg As myCfgCls
    Public Sub New(ByRef myCfg As myCfgCls)
        InitializeComponent()
        _myCfg = myCfg
    End Sub

    Private Sub frm_AskVars_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Uses the same key as the save on closing, so the form reopens where it was left.
        MyTools.PositionLoad(Me, CFrmName)
        ' Needs at least ten entries, because each label shows its entry's first element; a
        ' shorter list throws.
        Dim varList As ArrayList = _myCfg.ReadXmlArray("PDF_ASK")
        lb_Label01.Text = varList(0)(0).ToString
        lb_Label02.Text = varList(1)(0).ToString
        lb_Label03.Text = varList(2)(0).ToString
        lb_Label04.Text = varList(3)(0).ToString
        lb_Label05.Text = varList(4)(0).ToString
        lb_Label06.Text = varList(5)(0).ToString
        lb_Label07.Text = varList(6)(0).ToString
        lb_Label08.Text = varList(7)(0).ToString
        lb_Label09.Text = varList(8)(0).ToString
        lb_Label10.Text = varList(9)(0).ToString
    End Sub
    Private Sub bt_Ok_Click(sender As Object, e As EventArgs) Handles bt_Ok.Click
        ' Hiding keeps the instance and does not raise FormClosing, so the position is saved only
        ' on a real close.
        Me.Hide()
    End Sub
    Private Sub frm_AskVars_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MyTools.PositionSave(Me, CFrmName)
    End Sub
End Class
