' Admin window whose buttons pass work on to a converter object. Each style button first clears
' the info window and switches it on through SendToInfoWnd, then calls IamUpdateStyles with one
' ChkIamStyle selector. The resources button calls IamResUpdate directly. The converter reaches
' the form only through the write-only myCnv property, so the caller has to assign it before any
' button is used. On load and on close the window position is restored or stored under the key
' "IAMadmin", except when the form is opened centered on its parent.
Imports System.Windows.Forms.Form
Imports System.Windows.Forms.FormClosingEventArgs
Imports System.Windows.Forms.FormStartPosition
Imports System.Windows.Forms.DialogResult
Imports System.IO.FileSystemWatcher

Imports SpeedUp_Config.myLib
Imports SpeedUp_Config.myLib.BaseTools
Imports SpeedUp_Config.myLib.Const2Icon
Imports SpeedUp_Config.myLib.DialogBoxes
Imports SpeedUp_Config.myLib.ErrorCommon
Imports SpeedUp_Config.myLib.FileDirTools
Imports SpeedUp_Config.myLib.FileDirTools.CollectInfoStatus
Imports SpeedUp_Config.myLib.MyTools
Imports SpeedUp_Config.myLib.MyTools.CSVclass
Imports SpeedUp_Config.myLib.StringTools
Imports SpeedUp_Config.myLib.Texte

Imports SpeedUp_Config.myInvLib.myInvTools

Imports SpeedUp_Config.myDbIO.myDbIO_Driver

Imports SpeedUp_Config.myCnvLib.myCnv
Imports SpeedUp_Config.myCnvLib.myCnv.ChkIamStyle
Public Class frm_IamAdm

    ''' <summary>
    ''' Set only through the myCnv property; every button handler dereferences it, so it has to be
    ''' assigned before any button is clicked.
    ''' </summary>
    Private _MyCnv As myCnvLib.myCnv

    '*******************************************
    '* PROPERTIES ******************************
    '*******************************************
#Region "PROPERTIES ************************************************************************************************************************************"


    '-------------
    ' MY CNV
    '-------------
    WriteOnly Property myCnv() As myCnvLib.myCnv
        Set(ByVal value As myCnvLib.myCnv)
            ' Stores the caller's converter for the handlers to use; there is no getter, so the
            ' form never hands it back out.
            _MyCnv = value
        End Set
    End Property


#End Region
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************
    '**
    '**
    '**         M E M B E R S
    '**
    '**
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************




    '*******************************************
    '* MEMBERS *********************************
    '*******************************************
#Region "MEMBERS **************************************************************************************************************************************"
    ''' <summary>
    ''' Same clear-then-enable sequence as the single-style buttons, but it passes ChkAll to
    ''' IamUpdateStyles instead of one specific selector.
    ''' </summary>
    Private Sub btAllesClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_All.Click
        '--------------------------
        '- CLEAR INFOWND
        '--------------------------
        SendToInfoWnd("CLEAR")
        ' The window is cleared before being switched on, so that output from the update that
        ' follows starts in an empty window.
        SendToInfoWnd("ON")

        _MyCnv.IamUpdateStyles(ChkAll)
    End Sub

    Private Sub FrmAdminFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' With a centered-on-parent start the position is worked out from the owner each time,
            ' so nothing is saved; any other start position is stored under "IAMadmin" for
            ' FrmAdminLoad to restore.
            If Me.StartPosition = Windows.Forms.FormStartPosition.CenterParent Then
            Else
                PositionSave(Me, "IAMadmin")
            End If

        Catch ex As Exception
            ' Any exception from saving the position goes to Checkerror with code 0 instead of
            ' propagating, and e.Cancel is never set, so the form still closes.
            Checkerror(ex, 0)
        End Try
    End Sub

    Private Sub FrmAdminLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Mirror of the closing handler: the saved position is applied only when the form is not
        ' set to center on its parent, using the same "IAMadmin" key.
        If Me.StartPosition = Windows.Forms.FormStartPosition.CenterParent Then
        Else
            PositionLoad(Me, "IAMadmin")
        End If

    End Sub


    Private Sub bt_Renderstyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Renderstyle.Click
        '--------------------------
        '- CLEAR INFOWND
        '--------------------------
        SendToInfoWnd("CLEAR")
        SendToInfoWnd("ON")
        ' Only the selector argument differs between this handler, bt_LightStyle, bt_Material and
        ' the all-styles button.
        _MyCnv.IamUpdateStyles(ChkRenderStyle)
    End Sub

    Private Sub bt_LightStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_LightStyle.Click
        '--------------------------
        '- CLEAR INFOWND
        '--------------------------
        SendToInfoWnd("CLEAR")
        SendToInfoWnd("ON")
        ' Same clear-then-enable order as the other style buttons, with ChkLightStyle as the
        ' selector.
        _MyCnv.IamUpdateStyles(ChkLightStyle)
    End Sub

    Private Sub bt_Material_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Material.Click
        '--------------------------
        '- CLEAR INFOWND
        '--------------------------
        SendToInfoWnd("CLEAR")
        SendToInfoWnd("ON")
        ' Same clear-then-enable order as the other style buttons, with ChkMaterial as the
        ' selector.
        _MyCnv.IamUpdateStyles(ChkMaterial)
    End Sub

    Private Sub bt_Res_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Res.Click
        ' Unlike the style buttons, this handler leaves the info window as it is: it neither
        ' clears it nor switches it on before calling IamResUpdate.
        _MyCnv.IamResUpdate()
    End Sub

#End Region
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************
    '**
    '**
    '**         U N I T     F U N C T I O N S 
    '**
    '**
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************
    '*************************************************************************************************************************************************************************

    '*******************************************
    '* UNIT FUNCTIONS **************************
    '*******************************************

End Class
