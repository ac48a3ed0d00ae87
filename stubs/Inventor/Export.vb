' Stand-in for the Autodesk Inventor API (namespace Inventor): the files that the translators, SaveAs
' with a foreign extension and View.SaveAsBitmap write. There is no geometry to draw, so each is the
' smallest valid file of its format that names the document: a one-page PDF (written byte by byte), a
' blank image, a DXF/STEP/STL without entities; other formats get a one-line text file.
Imports System.Drawing
Imports System.Drawing.Imaging

Namespace Inventor

    Friend Module ExportFile

        ''' <summary>Writes the document as a file of the format of the file name's extension.</summary>
        Friend Sub Write(doc As _Document, fileName As String)
            Dim name = doc.DisplayName
            Select Case IO.Path.GetExtension(fileName).ToLowerInvariant()
                Case ".pdf"
                    WritePdf(fileName, name)
                Case ".bmp", ".png", ".jpg", ".jpeg", ".gif", ".tif", ".tiff"
                    WriteImage(fileName, doc.View.Width, doc.View.Height, False)
                Case ".dxf"
                    WriteLines(fileName, "0", "SECTION", "2", "ENTITIES", "0", "ENDSEC", "0", "EOF")
                Case ".stl"
                    WriteLines(fileName, "solid " & name, "endsolid " & name)
                Case ".stp", ".step"
                    WriteLines(fileName, "ISO-10303-21;", "HEADER;", "FILE_DESCRIPTION(('" & name & "'),'2;1');",
                               "FILE_NAME('" & IO.Path.GetFileName(fileName) & "','" & Date.Now.ToString("s") & "',(''),(''),'','Inventor','');",
                               "FILE_SCHEMA(('AUTOMOTIVE_DESIGN'));", "ENDSEC;", "DATA;", "ENDSEC;", "END-ISO-10303-21;")
                Case Else
                    WriteLines(fileName, IO.Path.GetExtension(fileName).TrimStart("."c).ToUpperInvariant() & " " & name)
            End Select
        End Sub

        Private Sub WriteLines(fileName As String, ParamArray lines As String())
            IO.File.WriteAllText(fileName, String.Join(vbCrLf, lines) & vbCrLf)
        End Sub

        ''' <summary>A blank (white or transparent) image of that size; format from the extension.</summary>
        Friend Sub WriteImage(fileName As String, width As Integer, height As Integer, transparent As Boolean)
            Dim format As ImageFormat
            Select Case IO.Path.GetExtension(fileName).ToLowerInvariant()
                Case ".png" : format = ImageFormat.Png
                Case ".jpg", ".jpeg" : format = ImageFormat.Jpeg
                Case ".gif" : format = ImageFormat.Gif
                Case ".tif", ".tiff" : format = ImageFormat.Tiff
                Case Else : format = ImageFormat.Bmp
            End Select
            Using bmp As New Bitmap(width, height)
                Using g = Graphics.FromImage(bmp)
                    g.Clear(If(transparent, System.Drawing.Color.Transparent, System.Drawing.Color.White))
                End Using
                bmp.Save(fileName, format)
            End Using
        End Sub

        ''' <summary>A one-page PDF (A4 landscape) showing the caption, written by hand.</summary>
        Friend Sub WritePdf(fileName As String, caption As String)
            Dim latin1 = System.Text.Encoding.GetEncoding(28591)
            Dim content = "BT /F1 14 Tf 40 540 Td (" & caption.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj ET"
            Dim objects = {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 842 595] /Resources << /Font << /F1 5 0 R >> >> /Contents 4 0 R >>",
                "<< /Length " & latin1.GetByteCount(content) & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
            ' Latin-1 has one byte per character, so the text length is the byte offset.
            Dim pdf As New System.Text.StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i = 0 To objects.Length - 1
                offsets.Add(pdf.Length)
                pdf.Append(i + 1 & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = pdf.Length
            pdf.Append("xref" & vbLf & "0 " & objects.Length + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each offset In offsets
                pdf.Append(offset.ToString("D10") & " 00000 n " & vbLf)
            Next
            pdf.Append("trailer" & vbLf & "<< /Size " & objects.Length + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            IO.File.WriteAllBytes(fileName, latin1.GetBytes(pdf.ToString()))
        End Sub

    End Module

End Namespace
