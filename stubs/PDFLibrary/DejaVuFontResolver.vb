' Stand-in of the Debenu Quick PDF Library .NET wrapper: the fonts for its text drawing, taken from
' Debian's DejaVu fonts (package fonts-dejavu-core) for PDFsharp.

Imports System.IO
Imports PdfSharp.Fonts

Namespace DebenuPDFLibraryNET1211

    ''' <summary>
    ''' PDFsharp font resolver over the DejaVu fonts in /usr/share/fonts/truetype/dejavu. "DejaVu
    ''' Serif" and "DejaVu Sans Mono" resolve to those faces, every other family name to DejaVu Sans,
    ''' each with its bold, oblique and bold oblique face.
    ''' </summary>
    Friend Class DejaVuFontResolver
        Implements IFontResolver

        Friend Const FontFolder As String = "/usr/share/fonts/truetype/dejavu"

        Private Shared ReadOnly _lock As New Object
        Private Shared _installed As Boolean

        ''' <summary>Sets this resolver as PDFsharp's font resolver, once per process.</summary>
        Friend Shared Sub Install()
            SyncLock _lock
                If _installed Then Return
                GlobalFontSettings.FontResolver = New DejaVuFontResolver
                _installed = True
            End SyncLock
        End Sub

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim cFace As String
            Dim cItalic As String = "Oblique"
            Select Case familyName.Replace(" ", "").ToLowerInvariant
                Case "dejavuserif"
                    cFace = "DejaVuSerif"
                    cItalic = "Italic"
                Case "dejavusansmono"
                    cFace = "DejaVuSansMono"
                Case Else
                    cFace = "DejaVuSans"
            End Select
            If bold AndAlso italic Then
                cFace &= "-Bold" & cItalic
            ElseIf bold Then
                cFace &= "-Bold"
            ElseIf italic Then
                cFace &= "-" & cItalic
            End If
            Return New FontResolverInfo(cFace)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(Path.Combine(FontFolder, faceName & ".ttf"))
        End Function

    End Class

End Namespace
