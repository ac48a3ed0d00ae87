' A Windows form that runs update actions on a myCnv object handed in from outside. One button
' calls IptResUpdate; the other four first send "CLEAR" and then "ON" to the info window, then
' call IptUpdateStyles with a different ChkIptStyle value. Every handler calls through _MyCnv, so
' the myCnv property must be set before any button is clicked. The window position is read on load
' and saved on closing under the key "IPTadmin", except when the form starts centred on its
' parent.
Imports System.Windows.Forms
Imports SpeedUp_Config.myCnvLib
Imports SpeedUp_Config.myCnvLib.myCnv
Imports SpeedUp_Config.myInvLib
Imports SpeedUp_Config.myLib

Public Class frm_IptAdm

    ''' <summary>
    ''' Set only through the write-only myCnv property and stays Nothing until then.
    ''' </summary>
    Dim _MyCnv As myCnv                                            'myCnv-Objekt
    '----------------------------------------------------------------------------
    Public WriteOnly Property myCnv() As myCnv
        Set(ByVal value As myCnv)
            _MyCnv = value
        End Set
    End Property
    Private Sub FrmAdminFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A form centred on its parent is placed by the caller, so its position is not stored;
            ' any error while saving goes to Checkerror.
            If Me.StartPosition = FormStartPosition.CenterParent Then
                'nichts machen. Form muss aufgerufendem Programm entnommen werden
            Else
                PositionSave(Me, "IPTadmin")                         'allgemeines Form-Position sichern
            End If
        Catch ex As Exception
            Checkerror(ex)
        End Try
    End Sub
    Private Sub FrmAdminLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' Same test as on closing, so load and save use the same position entry; unlike the save,
        ' this step has no Try block.
        If Me.StartPosition = FormStartPosition.CenterParent Then
            'nichts machen. Form muss aufgerufendem Programm entnommen werden
        Else
            'Position aus Profil Lesen
            PositionLoad(Me, "IPTadmin")                       'allgemeines Form-Position lesen
        End If
    End Sub

    Private Sub bt_Res_Click(sender As Object, e As EventArgs) Handles bt_Res.Click
        _MyCnv.IptResUpdate()
    End Sub

    Private Sub bt_Alle_Click(sender As Object, e As EventArgs) Handles bt_Alles.Click
        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")
        ' ChkAll passes the style update every check at once; the next three buttons each pass a
        ' single check.
        _MyCnv.IptUpdateStyles(ChkIptStyle.ChkAll)
    End Sub

    Private Sub bt_Render_Click(sender As Object, e As EventArgs) Handles bt_Render.Click
        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")
        _MyCnv.IptUpdateStyles(ChkIptStyle.ChkRenderStyle)
    End Sub

    Private Sub bt_LightStyle_Click(sender As Object, e As EventArgs) Handles bt_LightStyle.Click
        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")
        _MyCnv.IptUpdateStyles(ChkIptStyle.ChkLightStyle)
    End Sub

    Private Sub bt_Material_Click(sender As Object, e As EventArgs) Handles bt_Material.Click
        myInvTools.SendToInfoWnd("CLEAR")
        myInvTools.SendToInfoWnd("ON")
        _MyCnv.IptUpdateStyles(ChkIptStyle.ChkMaterial)
    End Sub
End Class
