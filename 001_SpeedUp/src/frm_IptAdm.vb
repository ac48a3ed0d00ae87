' Gives an admin window whose buttons each pass one request to a myCnv object supplied from
' outside through a write-only property. The form's position and size are restored on load and
' stored on close under the key "IPTadmin", but only when the form is not opened centred on its
' parent. The myCnv property must be set before any button is clicked, because every click handler
' calls into that object.
Imports SpeedUp.myInvLib
Imports SpeedUp.myCnvLib
Imports SpeedUp.myLib


Public Class frm_IptAdm

    ''' <summary>
    ''' Set only through the myCnv property and stays Nothing until then.
    ''' </summary>
    Private _MyCnv As myCnvLib.myCnv

    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public WriteOnly Property myCnv() As myCnvLib.myCnv
        Set(ByVal InCnv As myCnvLib.myCnv)
            _MyCnv = InCnv

        End Set

    End Property

    Private Sub FrmAdminFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            ' The empty Then branch skips saving for parent-centred opening, matching the same
            ' test in FrmAdminLoad, so a centred placement is never stored.
            If Me.StartPosition = FormStartPosition.CenterParent Then ' soll linked stehen
            Else
                PositionSave(Me, "IPTadmin")

            End If

        Catch ex As Exception
            Checkerror(ex, 0)

        End Try
    End Sub

    Private Sub FrmAdminLoad(ByVal sender As Object, _
                           ByVal e As System.EventArgs) Handles MyBase.Load


        '=Y Vorgabe Position und Abmessungen
        If Me.StartPosition = FormStartPosition.CenterParent Then
        Else
            PositionLoad(Me, "IPTadmin")

        End If


    End Sub

    Private Sub bt_Res_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Res.Click

        ' Unlike the style buttons, this handler sends nothing to the info window first.
        _MyCnv.IptResUpdate()

    End Sub

    Private Sub bt_Alle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Alles.Click

        ' Each style button sends the same CLEAR then ON pair before the check and differs only in
        ' the ChkIptStyle value it passes.
        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")
        _MyCnv.IptUpdateStyles(myCnvLib.myCnv.ChkIptStyle.ChkAll)

    End Sub

    Private Sub bt_Render_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Render.Click

        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")

        _MyCnv.IptUpdateStyles(myCnvLib.myCnv.ChkIptStyle.ChkRenderStyle)

    End Sub

    Private Sub bt_LightStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_LightStyle.Click

        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")
        _MyCnv.IptUpdateStyles(myCnvLib.myCnv.ChkIptStyle.ChkLightStyle)

    End Sub

    Private Sub bt_Material_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Material.Click

        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")
        _MyCnv.IptUpdateStyles(myCnvLib.myCnv.ChkIptStyle.ChkMaterial)

    End Sub


End Class
