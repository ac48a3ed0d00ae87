' Stand-in of WindowsAPICodePack's Microsoft.WindowsAPICodePack.Shell.ShellFile
' (Microsoft.WindowsAPICodePack.Shell.dll): a file of the shell whose thumbnail is a blank bitmap,
' since there is no Windows shell here.

Imports System.Drawing
Imports System.IO

Namespace Microsoft.WindowsAPICodePack.Shell

    ''' <summary>
    ''' A file known to the shell.
    ''' </summary>
    Public Class ShellFile
        Implements IDisposable

        Private Sub New(cPath As String)
            Path = cPath
        End Sub

        Public ReadOnly Property Path As String

        ''' <summary>
        ''' The shell file of an existing file; a missing file throws FileNotFoundException.
        ''' </summary>
        Public Shared Function FromFilePath(path As String) As ShellFile
            If Not File.Exists(path) Then
                Throw New FileNotFoundException("Datei nicht gefunden", path)
            End If
            Return New ShellFile(path)
        End Function

        Public ReadOnly Property Thumbnail As New ShellThumbnail()

        ''' <summary>Nothing to release: no shell object is held here.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>
    ''' The thumbnail images of a shell file; here a blank (white) bitmap.
    ''' </summary>
    Public Class ShellThumbnail

        ''' <summary>The extra large thumbnail: a white 256 x 256 bitmap.</summary>
        Public ReadOnly Property ExtraLargeBitmap As Bitmap
            Get
                Dim oBmp As New Bitmap(256, 256)
                Using g As Graphics = Graphics.FromImage(oBmp)
                    g.Clear(Color.White)
                End Using
                Return oBmp
            End Get
        End Property

    End Class

End Namespace
