''' <summary>
''' Dialog that keeps a config object from its caller, shows that config's XML file name in the
''' status bar and opens frm_SetupStamps with the same object. Window position is restored on load
''' and saved on close.
''' </summary>
Public Class frm_SingelSetupStamps
    Const cFrmName = "frm_SingelSetupStamps"
    Dim _myCfg As myLib.myCfgCls

    Sub New(ByRef myCfg As myLib.myCfgCls)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _myCfg = myCfg
    End Sub

    Private Sub frm_SingelSetupStamps_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        myLib.MyTools.PositionSave(Me, Me.Name)
    End Sub

    Private Sub frm_SingelSetupStamps_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        myLib.MyTools.PositionLoad(Me, cFrmName)

        ToolStripStatusLabel.Text = _myCfg.FullXmlFileName

    End Sub

    Private Sub bt_Stamp_Cfg_Click(sender As Object, e As EventArgs)
        MessageBox.Show("nicht mehr da ")
    End Sub

    Private Sub bt_SetupStamp_Click(sender As Object, e As EventArgs) Handles bt_SetupStamp.Click
        ' Using disposes the modal dialog once ShowDialog returns.
        Using frm As New frm_SetupStamps(_myCfg)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub bt_Fertig_Click(sender As Object, e As EventArgs) Handles bt_Fertig.Click
        ' Hiding does not close the form, so FormClosed and the position save do not run here.
        Me.Hide()
    End Sub
End Class
