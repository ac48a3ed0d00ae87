' Stand-in of the Debenu Quick PDF Library 17.11 .NET wrapper (DebenuPDFLibraryNET1711): the class
' PDFLibrary_17, of which the code only makes an instance and tries the licence key.

Namespace DebenuPDFLibraryNET1711

    Public Class PDFLibrary_17

        ''' <summary>
        ''' The wrapper is made with the path of the vendor's native DLL. This stand-in needs no
        ''' native DLL, so the path is ignored.
        ''' </summary>
        Public Sub New(dllFileName As String)
        End Sub

        ''' <summary>
        ''' Unlocks the library with a licence key: 1 when the key is accepted, 0 when not. This
        ''' stand-in accepts no key.
        ''' </summary>
        Public Function UnlockKey(licenseKey As String) As Integer
            Return 0
        End Function

    End Class

End Namespace
