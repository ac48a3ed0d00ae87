' A form whose buttons each hand one action to an injected myCnv object: IdwResUpdate, Idw_Purge,
' ChangeTitleBlocks, ChangeBoarders, ExChange, or IdwUpdateStyles with one ChkIdwStyle value.
' Every click handler first sends "CLEAR" and then "ON" to SendToInfoWnd, and only then calls
' _myCnv. The myCnv property must therefore be assigned before the form is used. The window
' position is restored on load and stored on close under the key "IDWadmin", except when the form
' starts centred on its parent.
Imports SpeedUp.myLib.MyTools

Public Class frm_IdwAdm
    ''' <summary>
    ''' Assigned only through the write-only property below. No handler tests it for Nothing, so a
    ''' click before assignment raises a NullReferenceException inside the handler.
    ''' </summary>
    Private _myCnv As myCnvLib.myCnv
    ''' <summary>
    ''' Write-only: callers can supply the myCnv instance, but nothing outside the form can read it
    ''' back.
    ''' </summary>
    Public WriteOnly Property myCnv() As myCnvLib.myCnv
        Set(ByVal value As myCnvLib.myCnv)
            _myCnv = value
        End Set
    End Property

    Private Sub _Res_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles bt_Res.Click
        ' This "CLEAR" then "ON" pair is repeated in the same order in every button handler and
        ' always precedes the _myCnv call. A new button should keep that sequence so it behaves
        ' like the others.
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwResUpdate()
    End Sub

    Private Sub Button3Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Purge.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        ' Idw_Purge takes no arguments; the form passes nothing about what to purge.
        _myCnv.Idw_Purge()
    End Sub

    Private Sub Button4Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_AllStyles.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        ' ChkAll is the only value here that is not one single style category. The buttons below
        ' each pass one category of the same enum to the same method.
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkAll)
    End Sub

    Private Sub BtTitleblockClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Titleblock.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        ' Title blocks and borders go through their own myCnv methods rather than IdwUpdateStyles.
        _myCnv.ChangeTitleBlocks()
    End Sub

    Private Sub BtBorderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Border.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.ChangeBoarders()
    End Sub

    Private Sub BtBallonsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Ballons.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkBalloonStyles)
    End Sub

    Private Sub BtCentermarkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Centermark.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkCentermarkStyles)
    End Sub

    Private Sub BtDimensionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Dimension.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkDimensionStyles)
    End Sub

    Private Sub BtFeatureControlFrameClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_FeatureControlFrame.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkFeatureControlFrameStyles)
    End Sub

    Private Sub BtHoleTableClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_HoleTable.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkHoleTableStyles)
    End Sub

    Private Sub BtLayersClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Layers.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        ' Layers are handled by IdwUpdateStyles like the style categories, selected by ChkLayers.
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkLayers)
    End Sub

    Private Sub BtLeaderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Leader.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkLeaderStyles)
    End Sub

    Private Sub BtPartsListClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_PartsList.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkPartsListStyles)
    End Sub

    Private Sub BtRevisionTableClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_RevisionTable.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkRevisionTableStyles)
    End Sub

    Private Sub BtSurfaceTextureClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_SurfaceTexture.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkSurfaceTextureStyles)
    End Sub

    Private Sub BtTableClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Table.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkTableStyles)
    End Sub

    Private Sub BtTextClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Text.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkTextStyles)
    End Sub

    Private Sub FrmAdminFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' A form shown with CenterParent keeps no saved position, so closing it leaves
            ' whatever was stored under "IDWadmin" untouched.
            If StartPosition = FormStartPosition.CenterParent Then
                Exit Sub
            End If
            PositionSave(Me, "IDWadmin")

        Catch ex As System.Exception
            ' Any exception from PositionSave is passed to Checkerror with 0 instead of escaping
            ' the FormClosing event.
            myLib.ErrorCommon.Checkerror(ex, 0)
        End Try
    End Sub

    Private Sub FrmAdminLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Mirrors the check in FormClosing, so load and save agree on when "IDWadmin" is used.
        ' Unlike the closing handler there is no Try here, so an exception from PositionLoad
        ' propagates out of the Load event.
        If StartPosition = FormStartPosition.CenterParent Then
            Exit Sub
        End If
        ' Uses the same key string as PositionSave; the two calls must keep matching keys for a
        ' saved position to be found.
        PositionLoad(Me, "IDWadmin")
    End Sub

    Private Sub btStandard(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles bt_Standard.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        ' ChkStandardStyle and ChkObjectDefaults, below, select two further categories handled by
        ' the same IdwUpdateStyles call as the buttons above.
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkStandardStyle)
    End Sub

    Private Sub btObjectDefault(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles bt_ObjectDefault.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        _myCnv.IdwUpdateStyles(myCnvLib.myCnv.ChkIdwStyle.ChkObjectDefaults)
    End Sub

    Private Sub bt_Exchange_Click(sender As Object, e As EventArgs) Handles bt_Exchange.Click
        myInvLib.myInvTools.SendToInfoWnd("CLEAR")
        myInvLib.myInvTools.SendToInfoWnd("ON")
        ' ExChange, like ChangeTitleBlocks and ChangeBoarders, takes no arguments from the form.
        _myCnv.ExChange()
    End Sub
End Class
