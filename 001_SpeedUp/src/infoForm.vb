Imports Inventor
Imports System.Text
Imports System.Runtime.InteropServices
Imports SpeedUp.myLib

Public Class InfoForm
    ' to hold refs to shared objects.
    Public Shared oInvApp As Inventor.Application
    Public Shared cClientIdString As String
    Private Const KInternalNameFmt As String = "SPEEDUP_INFO"
    Private Const KTitleFmt As String = "Speedup Info Window ...."
    Private kWindowTextFmt As String = ""
    Private Shared windowInternalName As String
    Private Shared windowTitle As String
    Private Shared myDockableWindow As Inventor.DockableWindow
    Public Shared myForm As Form
    'Senden von Meldungen an Infowindow wenn es aktiv ist
    Private Const WmCopydata As Integer = &H4A
    Private ae As Boolean
    '============================================

    'TExtausgabe aus externer Methode in dileses Fenster
    <StructLayout(LayoutKind.Sequential)>
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    ''' <summary>
    ''' Einkommende Meldung in Infobox eingeben och scrollen
    ''' </summary>
    ''' <param name="m"></param>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base handler runs first, so normal message processing is never skipped.
        MyBase.WndProc(m)
        If m.Msg = WmCopydata Then
            ' Get the COPYDATASTRUCT struct from the m.LParam data.
            Dim cds As COPYDATASTRUCT = CType(m.GetLParam(GetType(COPYDATASTRUCT)), COPYDATASTRUCT)
            ' cbData is a byte count. The bytes are decoded as UTF-16, which matches what
            ' StringToCoTaskMemAuto writes on Unicode systems.
            Dim arrData As Byte() = New Byte(cds.cbData - 1) {}
            Dim ip As IntPtr = cds.lpData
            Marshal.Copy(ip, arrData, 0, cds.cbData)
            Dim strData As String = System.Text.Encoding.Unicode.GetString(arrData)
            ' Nulls are removed and three spaces are appended, so Substring(0, 2) works even for
            ' an empty message.
            strData = strData.Replace(Convert.ToChar(0), "") & "   "
            ' Only the first two letters are checked, so CLEAR arrives as CL and OFF as OF. Any
            ' text starting with ON, OF or CL is also swallowed as a command.
            Dim cK As String = strData.Substring(0, 2)
            Select Case cK
                Case "ON"
                    ' ae keeps the visibility from before ON, so a later OF restores that state
                    ' instead of always hiding.
                    ae = myDockableWindow.Visible
                    Me.Visible = True
                    myDockableWindow.Visible = True
                Case "OF"
                    Me.Visible = ae
                    myDockableWindow.Visible = ae
                Case "CL"
                    tb_Info.Text = ""
                Case Else
                    ' TimeOfDay prints hh:mm:ss.fffffff, and 11 characters keep hh:mm:ss.ff, for
                    ' example 14:03:07.52.
                    tb_Info.Text &= vbCrLf & Now.TimeOfDay.ToString().Substring(0, 11) & " - " & strData
                    ScrollTextBox()
            End Select
        End If
    End Sub

    Public Sub New(oApp As Inventor.Application, cCLsId As String, windowId As Integer)
        oInvApp = oApp
        cClientIdString = cCLsId
        ' InitializeComponent returns Me, so myForm is this form. The shared members assume a
        ' single instance.
        myForm = InitializeComponent()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        tb_Info.Text = String.Format(kWindowTextFmt, windowId)
        windowInternalName = String.Format(KInternalNameFmt)
        windowTitle = String.Format(KTitleFmt)
        ' Show makes the window visible and Flip then hides it, so the window starts hidden until
        ' ON arrives.
        DockableWindow_Show()
        DockableWindow_Flip()
    End Sub 'New

    Public Shared Sub DockableWindow_Flip()
        myDockableWindow.Visible = Not myDockableWindow.Visible
    End Sub

    Public Shared Sub DockableWindow_Show()
        Dim uiMgr = oInvApp.UserInterfaceManager
        myDockableWindow = uiMgr.DockableWindows.Add(cClientIdString, windowInternalName, windowTitle)

        ' add windows forms image control to provide placeholder for ActiveX control
        myDockableWindow.AddChild(myForm.Handle)
        ' The handle is saved as decimal text, so SendToInfoWnd can read it back with CLng.
        MyTools.UserValueSave("WHDL", myForm.Handle.ToString)

        ' Position and floating state are only set for a window the user has not customized.
        If Not myDockableWindow.IsCustomized Then
            ' modify this setting if you want to default the window to be docked on start.
            myDockableWindow.DockingState = DockingStateEnum.kFloat

            ' move to 25 pixels from upper left corner of Inventor.
            myDockableWindow.Move(25, 25, myDockableWindow.Height, myDockableWindow.Width)
        End If
        myForm.Visible = True

        myDockableWindow.Visible = True

    End Sub

    ''' <summary>
    ''' Deletes every dockable window with this client id, not just the current one.
    ''' </summary>
    Public Shared Sub DockableWindow_Hide()
        Dim uiMgr = oInvApp.UserInterfaceManager
        For Each ctrl In DockableWindow_Find(uiMgr)
            ctrl.Delete()
        Next
    End Sub

    Public Shared Function DockableWindow_Find(uiMgr As UserInterfaceManager) As DockableWindow()
        ' Find all of the existing instances of a given dockable window.
        Dim wdwList As List(Of DockableWindow) = New List(Of DockableWindow)
        For Each Wdw As DockableWindow In uiMgr.DockableWindows
            If Wdw.ClientId = cClientIdString Then
                wdwList.Add(Wdw)
            End If
        Next

        Return wdwList.ToArray()
    End Function

    Private Sub ScrollTextBox()

        ' Putting the caret at the end before ScrollToCaret keeps the newest line in view.
        tb_Info.SelectionStart = tb_Info.Text.Length - 1
        tb_Info.ScrollToCaret()
        tb_Info.Refresh()

    End Sub


End Class
