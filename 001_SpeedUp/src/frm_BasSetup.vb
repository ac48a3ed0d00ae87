' Lets the user choose a base configuration file and keeps its path in a user setting under the
' key "SPEEDUP_2". The text box is filled from that setting on load, and Ok is enabled only while
' the text names an existing file. Ok saves the path and builds a new myCfgCls, which the caller
' reads through cfg once the form hides.
Imports System.IO
Imports SpeedUp.myLib

Public Class frm_BasSetup
    Private ReadOnly _cAppName As String
    Private ReadOnly _cCfgName As String
    Private ReadOnly _CfgPfad As String
    Private _Cfg As myCfgCls

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _cAppName = "Speedup Reihe ....."
        _cCfgName = "*.SpeedUpCfg"
        ' Read once here, so the dialog's starting folder ignores a path saved later by Ok on this
        ' instance.
        _CfgPfad = MyTools.UserValueLoad("SPEEDUP_2", "")
    End Sub

    Private Sub frm_BasSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tb_Basis.Text = MyTools.UserValueLoad("SPEEDUP_2", "")
        lb_AppName1.Text = _cAppName
        lb_AppName2.Text = _cAppName
        ' Cleared so that cfg stays Nothing until Ok is pressed.
        _Cfg = Nothing
    End Sub

    Public Property cfg() As Object
        Get
            Return _Cfg
        End Get
        Set(value As Object)
            ' CType throws InvalidCastException unless value is Nothing or a myCfgCls.
            _Cfg = CType(value, myCfgCls)
        End Set
    End Property

    Private Sub bt_ESC_Click(sender As Object, e As EventArgs) Handles bt_ESC.Click
        Hide()
    End Sub

    Private Sub bt_Ok_Click(sender As Object, e As EventArgs) Handles bt_Ok.Click
        MyTools.UserValueSave("SPEEDUP_2", tb_Basis.Text)
        _Cfg = New myCfgCls(eDeploy.RunNormal)

        Hide()
    End Sub

    Private Sub tb_Basis_TextChanged(sender As Object, e As EventArgs) Handles tb_Basis.TextChanged
        ' Ok can only save a path that existed when it was typed or chosen.
        bt_Ok.Enabled = File.Exists(tb_Basis.Text)
    End Sub

    Private Sub bt_SelectPath_Click(sender As Object, e As EventArgs) Handles bt_SelectPath.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog() With {
            .Filter = "Basis Configuration (" + _cCfgName + ")|" + _cCfgName + "|All Files(*.*)|*.*",
            .FilterIndex = 1
        }
        ' If the stored path no longer exists, the dialog opens in its default folder.
        If (File.Exists(_CfgPfad)) Then myOpenFileDialog.InitialDirectory = Path.GetDirectoryName(_CfgPfad)

        If (myOpenFileDialog.ShowDialog = DialogResult.OK) Then tb_Basis.Text = myOpenFileDialog.FileName
    End Sub
End Class
