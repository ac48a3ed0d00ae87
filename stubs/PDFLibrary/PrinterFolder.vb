' Stand-in of the Debenu Quick PDF Library .NET wrapper: the printers it prints to. Each printer is
' a folder that receives the printed PDF and a text file with the print settings.

Imports System.IO
Imports System.Text

Namespace DebenuPDFLibraryNET1211

    ''' <summary>
    ''' Printer stand-in: printer NAME is the folder NAME under the root folder given by the
    ''' environment variable SPEEDUP_PRINTER_DIR (default: the subfolder "Drucker" of the temp
    ''' folder). A print job writes Auftrag_NNNN.pdf (the printed pages) and Auftrag_NNNN.txt (one
    ''' "key=value" line per setting) with the next free number NNNN.
    ''' </summary>
    Friend NotInheritable Class PrinterFolder

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property Root As String
            Get
                Dim cRoot As String = Environment.GetEnvironmentVariable("SPEEDUP_PRINTER_DIR")
                If String.IsNullOrEmpty(cRoot) Then cRoot = Path.Combine(Path.GetTempPath(), "Drucker")
                Return cRoot
            End Get
        End Property

        ''' <summary>Folder of a printer; characters not allowed in a folder name become "_".</summary>
        Friend Shared Function Folder(cPrinterName As String) As String
            Dim sb As New StringBuilder
            Dim aInvalid As Char() = Path.GetInvalidFileNameChars()
            For Each c As Char In cPrinterName
                If Array.IndexOf(aInvalid, c) >= 0 OrElse c = "\"c OrElse c = "/"c OrElse c = ":"c Then
                    sb.Append("_"c)
                Else
                    sb.Append(c)
                End If
            Next
            Return Path.Combine(Root, sb.ToString.Trim)
        End Function

        ''' <summary>
        ''' Writes one print job into the printer's folder; returns the path of the printed PDF.
        ''' </summary>
        Friend Shared Function Print(cPrinterName As String, aPdf As Byte(), aSettings As List(Of String)) As String
            Dim cFolder As String = Folder(cPrinterName)
            Directory.CreateDirectory(cFolder)
            Dim nJob As Integer = 1
            While File.Exists(Path.Combine(cFolder, JobName(nJob) & ".pdf"))
                nJob += 1
            End While
            Dim cPdf As String = Path.Combine(cFolder, JobName(nJob) & ".pdf")
            File.WriteAllBytes(cPdf, aPdf)
            File.WriteAllLines(Path.Combine(cFolder, JobName(nJob) & ".txt"), aSettings, New UTF8Encoding(False))
            Return cPdf
        End Function

        Private Shared Function JobName(nJob As Integer) As String
            Return "Auftrag_" & nJob.ToString("0000")
        End Function

    End Class

End Namespace
