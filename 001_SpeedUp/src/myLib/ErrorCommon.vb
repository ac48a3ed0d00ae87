Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Namespace myLib
''' <summary>
''' Shows an exception dialog and reports whether the caller should stop.
''' </summary>
Public Module ErrorCommon

#Region "Deklaration"

        ''' <summary>
        ''' When True, choosing OK exits the application.
        ''' </summary>
        Friend GfQuitAfterException As Boolean = False
#End Region

#Region "NotifiedError"
        Public Function Checkerror(ByVal e As Exception, Optional ByVal intErl As Integer = 0) As Boolean
                Dim blnQuitAfterException As Boolean = False
                Dim lcexceptionInfo As ExceptionInfo = New ExceptionInfo(e)
                Dim exceptionInfoFrm As frmExceptionInfo = New frmExceptionInfo()
                exceptionInfoFrm.ExceptionInfo = lcexceptionInfo
                exceptionInfoFrm.ShowAppRestartCheckBox = False
                If Debugger.IsAttached Then exceptionInfoFrm.ShowDebugButton = True

                ' The dialog is modal, so the calling thread waits until it closes.
                Dim itn As DialogResult = exceptionInfoFrm.ShowDialog()
            If itn = DialogResult.OK Then
                If GfQuitAfterException Then Application.Exit() Else blnQuitAfterException = False
            ElseIf itn = DialogResult.Ignore Then
                ' Break runs only when a debugger is attached.
                If Debugger.IsAttached Then If Debugger.Launch Then Debugger.Break()
            Else
                ' Any result other than OK or Ignore returns True.
                blnQuitAfterException = True
            End If
                Return blnQuitAfterException
            End Function
#End Region
End Module
End Namespace
