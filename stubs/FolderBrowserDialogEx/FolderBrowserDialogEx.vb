' Stand-in of the folder dialog FolderBrowserDialogEx (FolderBrowserDialogEx.dll), built on the
' Windows Forms FolderBrowserDialog.

Imports System.Windows.Forms

Namespace FolderBrowserDialogEx

    ''' <summary>
    ''' Folder selection dialog. Title, SelectedPath, ShowNewFolderButton and RootFolder go to the
    ''' Windows Forms FolderBrowserDialog. That dialog has no edit field and places itself, so
    ''' ShowEditbox and StartPosition are kept as settings only.
    ''' </summary>
    Public Class FolderBrowserDialogEx

        Public Property Title As String = ""
        Public Property SelectedPath As String = ""
        Public Property ShowEditbox As Boolean
        Public Property ShowNewFolderButton As Boolean = True
        Public Property RootFolder As Environment.SpecialFolder = Environment.SpecialFolder.Desktop
        Public Property StartPosition As FormStartPosition = FormStartPosition.CenterParent

        ''' <summary>
        ''' Wraps a window handle as dialog owner.
        ''' </summary>
        Private Class OwnerWindow
            Implements IWin32Window

            Private ReadOnly _hwnd As IntPtr

            Public Sub New(hwnd As IntPtr)
                _hwnd = hwnd
            End Sub

            Public ReadOnly Property Handle As IntPtr Implements IWin32Window.Handle
                Get
                    Return _hwnd
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Shows the dialog owned by the window hwndOwner (none for IntPtr.Zero). On OK,
        ''' SelectedPath holds the chosen folder.
        ''' </summary>
        Public Function ShowDialog(hwndOwner As IntPtr) As DialogResult
            Using dlg As New FolderBrowserDialog
                dlg.Description = Title
                dlg.RootFolder = RootFolder
                dlg.SelectedPath = SelectedPath
                dlg.ShowNewFolderButton = ShowNewFolderButton

                Dim ret As DialogResult
                If hwndOwner = IntPtr.Zero Then
                    ret = dlg.ShowDialog()
                Else
                    ret = dlg.ShowDialog(New OwnerWindow(hwndOwner))
                End If
                If ret = DialogResult.OK Then SelectedPath = dlg.SelectedPath
                Return ret
            End Using
        End Function

    End Class

End Namespace
