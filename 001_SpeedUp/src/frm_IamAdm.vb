' Form whose buttons run style updates or a resource update on the object assigned through myCnv.
' Each style button first sends "CLEAR" and then "ON" to the info window, then passes one
' ChkIamStyle option to IamUpdateStyles. The form's position is saved on closing and restored on
' load under the key "IAMadmin", unless the form is centered on its parent.
Imports SpeedUp.myLib
Public Class frm_IamAdm
    ''' <summary>
    ''' Assigned only through the write-only property. The handlers use it without a null check, so
    ''' it must be set before any button is clicked.
    ''' </summary>
    Private _MyCnv As myCnvLib.myCnv
    Public WriteOnly Property myCnv As myCnvLib.myCnv
        Set(value As myCnvLib.myCnv)
            _MyCnv = value
        End Set
    End Property
    Private Sub btAllesClick(sender As System.Object, e As System.EventArgs) Handles bt_All.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _MyCnv.IamUpdateStyles(myCnvLib.myCnv.ChkIamStyle.ChkAll)
    End Sub
    Private Sub FrmAdminFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A form centered on its parent stores no position, so it never overwrites the saved
            ' placement.
            If Me.StartPosition = FormStartPosition.CenterParent Then Exit Sub
            MyTools.PositionSave(Me, "IAMadmin")
        Catch ex As Exception
            ' The error goes to Checkerror, and closing still proceeds.
            Call Checkerror(ex, 0) : Exit Sub
        End Try
    End Sub
    Private Sub FrmAdminLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Me.StartPosition = FormStartPosition.CenterParent Then Exit Sub
        MyTools.PositionLoad(Me, "IAMadmin")
    End Sub

    Private Sub bt_Renderstyle_Click(sender As System.Object, e As System.EventArgs) Handles bt_Renderstyle.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _MyCnv.IamUpdateStyles(myCnvLib.myCnv.ChkIamStyle.ChkRenderStyle)
    End Sub

    Private Sub bt_LightStyle_Click(sender As System.Object, e As System.EventArgs) Handles bt_LightStyle.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _MyCnv.IamUpdateStyles(myCnvLib.myCnv.ChkIamStyle.ChkLightStyle)
    End Sub

    Private Sub bt_Material_Click(sender As System.Object, e As System.EventArgs) Handles bt_Material.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _MyCnv.IamUpdateStyles(myCnvLib.myCnv.ChkIamStyle.ChkMaterial)
    End Sub

    ''' <summary>
    ''' Unlike the style buttons, this handler sends nothing to the info window first.
    ''' </summary>
    Private Sub bt_Res_Click(sender As System.Object, e As System.EventArgs) Handles bt_Res.Click
        _MyCnv.IamResUpdate()
    End Sub


End Class
