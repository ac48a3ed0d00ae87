' Stand-in of the Debenu Quick PDF Library 12.11 .NET wrapper (DebenuPDFLibraryNET1211): the class
' PDFLibrary_12 with the functions the code calls, doing the work with PDFsharp; printing goes to
' the printer folders of PrinterFolder.

Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Advanced
Imports PdfSharp.Pdf.IO

Namespace DebenuPDFLibraryNET1211

    ''' <summary>
    ''' The library keeps a list of documents, one of them selected, and on it one selected page.
    ''' A new instance holds one blank document with one A4 page. Measurement units, origin and the
    ''' text and colour settings belong to the document they were set on. Functions return 1 for
    ''' success and 0 for failure, as the library does, instead of throwing.
    ''' </summary>
    Public Class PDFLibrary_12

#Region "Var"

        ''' <summary>One loaded document with its settings.</summary>
        Private Class LibDocument
            Public Id As Integer
            Public Document As PdfDocument
            Public FileName As String = ""
            Public Page As Integer = 1
            ''' <summary>0 = points, 1 = millimetres, 2 = inches.</summary>
            Public Units As Integer
            ''' <summary>0 = bottom left, 1 = top left, 2 = top right, 3 = bottom right.</summary>
            Public Origin As Integer
            ''' <summary>Text size in points.</summary>
            Public TextSize As Double = 12
            Public TextColor As Double() = {0, 0, 0}
            Public FillColor As Double() = {0, 0, 0}
            Public Underline As Integer
            ''' <summary>0 = opaque ... 100 = invisible.</summary>
            Public Transparency As Integer
        End Class

        ''' <summary>A printer made by NewCustomPrinter: the printer it copies and its settings.</summary>
        Private Class CustomPrinter
            Public OriginalName As String
            Public ReadOnly Settings As New SortedDictionary(Of Integer, Integer)
        End Class

        ''' <summary>Options made by PrintOptions.</summary>
        Private Class PrintOption
            Public PageScaling As Integer
            Public AutoRotateCenter As Integer
            Public Title As String
        End Class

        Private Const FontFamily As String = "DejaVu Sans"
        Private Const A4Width As Double = 595.28
        Private Const A4Height As Double = 841.89

        Private ReadOnly _documents As New List(Of LibDocument)
        Private _selected As LibDocument
        Private _nextId As Integer = 1
        Private ReadOnly _customPrinters As New Dictionary(Of String, CustomPrinter)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _printOptions As New List(Of PrintOption)

        ''' <summary>Names of the custom printer settings the code sets (SetupCustomPrinter).</summary>
        Private Shared ReadOnly SettingNames As New Dictionary(Of Integer, String) From {
            {1, "PaperSize"}, {5, "PrintQuality"}, {6, "Color"}, {7, "Duplex"}, {8, "Collate"}, {11, "Orientation"}}

#End Region

        ''' <summary>
        ''' The wrapper is made with the path of the vendor's native DLL. This stand-in works with
        ''' PDFsharp and needs no native DLL, so the path is ignored.
        ''' </summary>
        Public Sub New(dllFileName As String)
            DejaVuFontResolver.Install()
            NewBlankDocument()
        End Sub

        ''' <summary>
        ''' Unlocks the library with a licence key: 1 when the key is accepted, 0 when not. This
        ''' stand-in accepts no key; all functions work without it.
        ''' </summary>
        Public Function UnlockKey(licenseKey As String) As Integer
            Return 0
        End Function

#Region "Documents"

        Private Sub NewBlankDocument()
            Dim oDoc As New PdfDocument
            Dim oPage As PdfPage = oDoc.AddPage()
            oPage.MediaBox = New PdfRectangle(New XPoint(0, 0), New XPoint(A4Width, A4Height))
            AddDocument(oDoc, "")
        End Sub

        Private Sub AddDocument(oDoc As PdfDocument, cFileName As String)
            Dim oLib As New LibDocument With {.Id = _nextId, .Document = oDoc, .FileName = cFileName}
            _nextId += 1
            _documents.Add(oLib)
            _selected = oLib
        End Sub

        ''' <summary>
        ''' Loads a PDF file as a new document and selects it (page 1); 1 on success, 0 when the
        ''' file cannot be read or the password is wrong.
        ''' </summary>
        Public Function LoadFromFile(fileName As String, Optional password As String = "") As Integer
            Dim oDoc As PdfDocument
            Try
                If String.IsNullOrEmpty(password) Then
                    oDoc = PdfReader.Open(fileName, PdfDocumentOpenMode.Modify)
                Else
                    oDoc = PdfReader.Open(fileName, password, PdfDocumentOpenMode.Modify)
                End If
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse
                                       TypeOf ex Is PdfReaderException OrElse TypeOf ex Is InvalidOperationException
                Return 0
            End Try
            AddDocument(oDoc, fileName)
            Return 1
        End Function

        ''' <summary>ID of the selected document.</summary>
        Public Function SelectedDocument() As Integer
            Return _selected.Id
        End Function

        ''' <summary>
        ''' Removes a document from the list; 0 when there is none of that ID. When the selected
        ''' one is removed, the last one in the list is selected; when none is left, a new blank
        ''' document is made.
        ''' </summary>
        Public Function RemoveDocument(documentID As Integer) As Integer
            Dim oLib As LibDocument = _documents.Find(Function(d) d.Id = documentID)
            If oLib Is Nothing Then Return 0
            _documents.Remove(oLib)
            If _documents.Count = 0 Then
                NewBlankDocument()
            ElseIf oLib Is _selected Then
                _selected = _documents(_documents.Count - 1)
            End If
            Return 1
        End Function

        Public Function PageCount() As Integer
            Return _selected.Document.PageCount
        End Function

        ''' <summary>Selects page pageNumber (from 1); 0 when there is no such page.</summary>
        Public Function SelectPage(pageNumber As Integer) As Integer
            If pageNumber < 1 OrElse pageNumber > _selected.Document.PageCount Then Return 0
            _selected.Page = pageNumber
            Return 1
        End Function

        ''' <summary>
        ''' Writes the selected document to a file (also the file it was loaded from); 1 on
        ''' success, 0 when the file cannot be written. The document stays loaded.
        ''' </summary>
        Public Function SaveToFile(fileName As String) As Integer
            Dim aPdf As Byte() = DocumentBytes(_selected)
            Try
                File.WriteAllBytes(fileName, aPdf)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return 0
            End Try
            Return 1
        End Function

        ''' <summary>
        ''' The document as PDF file bytes. PDFsharp can write a document only once, so the
        ''' document is read anew from those bytes to stay usable.
        ''' </summary>
        Private Shared Function DocumentBytes(oLib As LibDocument) As Byte()
            Dim aPdf As Byte()
            Using ms As New MemoryStream
                oLib.Document.Save(ms, False)
                aPdf = ms.ToArray()
            End Using
            oLib.Document = PdfReader.Open(New MemoryStream(aPdf), PdfDocumentOpenMode.Modify)
            Return aPdf
        End Function

#End Region

#Region "Page geometry"

        Private ReadOnly Property CurrentPage As PdfPage
            Get
                Return _selected.Document.Pages(_selected.Page - 1)
            End Get
        End Property

        ''' <summary>Points per measurement unit of the selected document.</summary>
        Private ReadOnly Property UnitFactor As Double
            Get
                Select Case _selected.Units
                    Case 1
                        Return 72.0 / 25.4
                    Case 2
                        Return 72.0
                    Case Else
                        Return 1.0
                End Select
            End Get
        End Property

        ''' <summary>Width of the selected page (its MediaBox) in the current units.</summary>
        Public Function PageWidth() As Double
            Return CurrentPage.MediaBox.Width / UnitFactor
        End Function

        ''' <summary>Height of the selected page (its MediaBox) in the current units.</summary>
        Public Function PageHeight() As Double
            Return CurrentPage.MediaBox.Height / UnitFactor
        End Function

        ''' <summary>0 = points (default), 1 = millimetres, 2 = inches; 0 for other values.</summary>
        Public Function SetMeasurementUnits(measurementUnits As Integer) As Integer
            If measurementUnits < 0 OrElse measurementUnits > 2 Then Return 0
            _selected.Units = measurementUnits
            Return 1
        End Function

        ''' <summary>
        ''' Corner of the page that coordinates are measured from, towards the inside of the page:
        ''' 0 = bottom left (default), 1 = top left, 2 = top right, 3 = bottom right.
        ''' </summary>
        Public Function SetOrigin(origin As Integer) As Integer
            If origin < 0 OrElse origin > 3 Then Return 0
            _selected.Origin = origin
            Return 1
        End Function

        Private ReadOnly Property OriginAtTop As Boolean
            Get
                Return _selected.Origin = 1 OrElse _selected.Origin = 2
            End Get
        End Property

        ''' <summary>
        ''' A point given in the current units and origin, as position in PDFsharp's drawing space
        ''' of the page: points from the left and downwards from the top, where PDFsharp puts its
        ''' top at the page height above the user space origin (it ignores the MediaBox offset).
        ''' </summary>
        Private Function ToDrawing(x As Double, y As Double) As XPoint
            Dim oPage As PdfPage = CurrentPage
            Dim oBox As PdfRectangle = oPage.MediaBox
            Dim px As Double = x * UnitFactor
            Dim py As Double = y * UnitFactor
            If _selected.Origin = 2 OrElse _selected.Origin = 3 Then px = oBox.Width - px
            If OriginAtTop Then py = oBox.Height - py
            Return New XPoint(oBox.X1 + px, oPage.Height.Point - (oBox.Y1 + py))
        End Function

        ''' <summary>
        ''' Moves and turns the page content so that the page has no rotation and its MediaBox
        ''' starts at 0,0; drawing afterwards lands where the page shows it. The other page boxes
        ''' are dropped. Only this normalisation exists here, whatever normalizeOptions says.
        ''' </summary>
        Public Function NormalizePage(normalizeOptions As Integer) As Integer
            Dim oPage As PdfPage = CurrentPage
            Dim oBox As PdfRectangle = oPage.MediaBox
            Dim nRotate As Integer = ((oPage.Elements.GetInteger("/Rotate") Mod 360) + 360) Mod 360
            Dim w As Double = oBox.Width
            Dim h As Double = oBox.Height
            Dim aMatrix As Double()
            Select Case nRotate
                Case 90
                    aMatrix = {0, -1, 1, 0, -oBox.Y1, oBox.X2}
                Case 180
                    aMatrix = {-1, 0, 0, -1, oBox.X2, oBox.Y2}
                Case 270
                    aMatrix = {0, 1, -1, 0, oBox.Y2, -oBox.X1}
                Case Else
                    aMatrix = {1, 0, 0, 1, -oBox.X1, -oBox.Y1}
            End Select
            Dim lTurned As Boolean = (nRotate = 90 OrElse nRotate = 270)

            Dim cMatrix As String = String.Join(" ", aMatrix.Select(Function(v) v.ToString("0.####", Globalization.CultureInfo.InvariantCulture)))
            SetContent(oPage.Contents.PrependContent(), "q " & cMatrix & " cm" & vbLf)
            SetContent(oPage.Contents.AppendContent(), vbLf & "Q" & vbLf)

            For Each cKey As String In {"/CropBox", "/BleedBox", "/TrimBox", "/ArtBox"}
                oPage.Elements.Remove(cKey)
            Next
            oPage.Elements.SetInteger("/Rotate", 0)
            oPage.MediaBox = New PdfRectangle(New XPoint(0, 0), New XPoint(If(lTurned, h, w), If(lTurned, w, h)))
            Return 1
        End Function

        Private Shared Sub SetContent(oContent As PdfContent, cOperators As String)
            Dim aBytes As Byte() = Text.Encoding.ASCII.GetBytes(cOperators)
            If oContent.Stream Is Nothing Then
                oContent.CreateStream(aBytes)
            Else
                oContent.Stream.Value = aBytes
            End If
        End Sub

#End Region

#Region "Text and colour settings"

        ''' <summary>Text size in points.</summary>
        Public Function SetTextSize(textSize As Double) As Integer
            _selected.TextSize = textSize
            Return 1
        End Function

        ''' <summary>Text colour, components 0 to 1.</summary>
        Public Function SetTextColor(red As Double, green As Double, blue As Double) As Integer
            _selected.TextColor = {red, green, blue}
            Return 1
        End Function

        ''' <summary>Fill colour of boxes, components 0 to 1.</summary>
        Public Function SetFillColor(red As Double, green As Double, blue As Double) As Integer
            _selected.FillColor = {red, green, blue}
            Return 1
        End Function

        ''' <summary>0 = no underline; any other value underlines the text drawn afterwards.</summary>
        Public Function SetTextUnderline(underline As Integer) As Integer
            _selected.Underline = underline
            Return 1
        End Function

        ''' <summary>Transparency of what is drawn afterwards: 0 = opaque to 100 = invisible.</summary>
        Public Function SetTransparency(transparency As Integer) As Integer
            If transparency < 0 OrElse transparency > 100 Then Return 0
            _selected.Transparency = transparency
            Return 1
        End Function

        Private Function ToXColor(aColor As Double()) As XColor
            Dim nAlpha As Integer = CInt(Math.Round(255 * (100 - _selected.Transparency) / 100.0))
            Return XColor.FromArgb(nAlpha, Component(aColor(0)), Component(aColor(1)), Component(aColor(2)))
        End Function

        Private Shared Function Component(value As Double) As Integer
            Return CInt(Math.Round(255 * Math.Max(0, Math.Min(1, value))))
        End Function

        ''' <summary>
        ''' The font of drawn text, WinAnsi-encoded (as the library's standard fonts), so the text
        ''' stands as plain strings in the page content and can be read back from the file.
        ''' </summary>
        Private Function TextFont(textSize As Double) As XFont
            Dim nStyle As XFontStyleEx = If(_selected.Underline <> 0, XFontStyleEx.Underline, XFontStyleEx.Regular)
            Return New XFont(FontFamily, textSize, nStyle, New XPdfFontOptions(PdfFontEncoding.WinAnsi))
        End Function

#End Region

#Region "Drawing"

        ''' <summary>Graphics on the selected page, adding to its content.</summary>
        Private Function PageGraphics() As XGraphics
            Return XGraphics.FromPdfPage(CurrentPage, XGraphicsPdfPageOptions.Append)
        End Function

        ''' <summary>Draws text with its baseline starting at x, y.</summary>
        Public Function DrawText(xPos As Double, yPos As Double, text As String) As Integer
            Dim pt As XPoint = ToDrawing(xPos, yPos)
            Using gfx As XGraphics = PageGraphics()
                gfx.DrawString(text, TextFont(_selected.TextSize), New XSolidBrush(ToXColor(_selected.TextColor)), pt, XStringFormats.BaseLineLeft)
            End Using
            Return 1
        End Function

        ''' <summary>Draws text with its baseline starting at x, y, turned anticlockwise by angle degrees.</summary>
        Public Function DrawRotatedText(xPos As Double, yPos As Double, angle As Double, text As String) As Integer
            Dim pt As XPoint = ToDrawing(xPos, yPos)
            Using gfx As XGraphics = PageGraphics()
                gfx.RotateAtTransform(-angle, pt)
                gfx.DrawString(text, TextFont(_selected.TextSize), New XSolidBrush(ToXColor(_selected.TextColor)), pt, XStringFormats.BaseLineLeft)
            End Using
            Return 1
        End Function

        ''' <summary>
        ''' The rectangle of a box whose top left corner is left, top, in PDFsharp's drawing space.
        ''' With the origin at the bottom the box reaches down from top, with the origin at the top
        ''' it reaches down as top grows.
        ''' </summary>
        Private Function BoxRect(left As Double, top As Double, width As Double, height As Double) As XRect
            Dim p1 As XPoint = ToDrawing(left, top)
            Dim p2 As XPoint = ToDrawing(left + width, If(OriginAtTop, top + height, top - height))
            Return New XRect(p1, p2)
        End Function

        ''' <summary>
        ''' Draws a box: drawOptions 0 = outline, 1 = filled, 2 = filled and outlined. The outline
        ''' is black, 1 point wide; the fill takes the fill colour.
        ''' </summary>
        Public Function DrawBox(left As Double, top As Double, width As Double, height As Double, drawOptions As Integer) As Integer
            Dim oRect As XRect = BoxRect(left, top, width, height)
            Dim oPen As New XPen(ToXColor({0, 0, 0}), 1)
            Dim oBrush As New XSolidBrush(ToXColor(_selected.FillColor))
            Using gfx As XGraphics = PageGraphics()
                Select Case drawOptions
                    Case 1
                        gfx.DrawRectangle(oBrush, oRect)
                    Case 2
                        gfx.DrawRectangle(oPen, oBrush, oRect)
                    Case Else
                        gfx.DrawRectangle(oPen, oRect)
                End Select
            End Using
            Return 1
        End Function

        ''' <summary>
        ''' Draws a barcode into the box left, top, width, height. This stand-in has no barcode
        ''' font: it writes the barcode's text, as large as fits, centred in the box in the text
        ''' colour. The barcode type and options choose only the bar pattern and are not used.
        ''' </summary>
        Public Function DrawBarcode(left As Double, top As Double, width As Double, height As Double, text As String,
                                    barcode As Integer, options As Integer) As Integer
            Dim oRect As XRect = BoxRect(left, top, width, height)
            Using gfx As XGraphics = PageGraphics()
                Dim oSize As XSize = gfx.MeasureString(text, TextFont(10))
                Dim nSize As Double = 10 * Math.Min(oRect.Width / Math.Max(oSize.Width, 0.001), oRect.Height / Math.Max(oSize.Height, 0.001))
                gfx.DrawString(text, TextFont(nSize), New XSolidBrush(ToXColor(_selected.TextColor)), oRect, XStringFormats.Center)
            End Using
            Return 1
        End Function

#End Region

#Region "Printing"

        ''' <summary>
        ''' Name of the default printer: the system's default printer, or "Standarddrucker" when the
        ''' system names none.
        ''' </summary>
        Public Function GetDefaultPrinterName() As String
            Dim cName As String = New System.Drawing.Printing.PrinterSettings().PrinterName
            If String.IsNullOrEmpty(cName) Then cName = "Standarddrucker"
            Return cName
        End Function

        ''' <summary>
        ''' Makes a custom printer on the basis of a printer; returns its name, to be used with
        ''' SetupCustomPrinter and PrintDocument.
        ''' </summary>
        Public Function NewCustomPrinter(originalPrinterName As String) As String
            Dim cName As String = "CustomPrinter" & (_customPrinters.Count + 1).ToString
            _customPrinters(cName) = New CustomPrinter With {.OriginalName = originalPrinterName}
            Return cName
        End Function

        ''' <summary>
        ''' Sets one setting of a custom printer (1 = paper size, 5 = print quality, 6 = colour,
        ''' 7 = duplex, 8 = collate, 11 = orientation, ...); 0 when there is no such custom printer.
        ''' </summary>
        Public Function SetupCustomPrinter(customPrinterName As String, setting As Integer, newValue As Integer) As Integer
            If Not _customPrinters.ContainsKey(customPrinterName) Then Return 0
            _customPrinters(customPrinterName).Settings(setting) = newValue
            Return 1
        End Function

        ''' <summary>
        ''' Makes print options for PrintDocument and returns their number: pageScaling (0 = none,
        ''' 1 = fit to paper, 2 = shrink large pages), autoRotateCenter (0/1) and the job title.
        ''' </summary>
        Public Function PrintOptions(pageScaling As Integer, autoRotateCenter As Integer, title As String) As Integer
            _printOptions.Add(New PrintOption With {.PageScaling = pageScaling, .AutoRotateCenter = autoRotateCenter, .Title = title})
            Return _printOptions.Count
        End Function

        ''' <summary>
        ''' Prints pages startPage to endPage of the selected document, as it is in memory, to a
        ''' printer or custom printer; the printer stand-in (PrinterFolder) receives the pages as PDF
        ''' and the settings as text. 1 on success, 0 for a wrong page range or unknown options.
        ''' </summary>
        Public Function PrintDocument(printerName As String, startPage As Integer, endPage As Integer, options As Integer) As Integer
            If startPage < 1 OrElse endPage < startPage OrElse endPage > _selected.Document.PageCount Then Return 0
            If options < 1 OrElse options > _printOptions.Count Then Return 0

            Dim oSource As PdfDocument = PdfReader.Open(New MemoryStream(DocumentBytes(_selected)), PdfDocumentOpenMode.Import)
            Dim oPrint As New PdfDocument
            For nPage As Integer = startPage To endPage
                oPrint.AddPage(oSource.Pages(nPage - 1))
            Next
            Dim aPdf As Byte()
            Using ms As New MemoryStream
                oPrint.Save(ms, False)
                aPdf = ms.ToArray()
            End Using

            Dim oOption As PrintOption = _printOptions(options - 1)
            Dim cPrinter As String = printerName
            Dim aSettings As New List(Of String) From {"Printer=" & printerName}
            If _customPrinters.ContainsKey(printerName) Then
                cPrinter = _customPrinters(printerName).OriginalName
                aSettings.Add("OriginalPrinter=" & cPrinter)
                For Each kv As KeyValuePair(Of Integer, Integer) In _customPrinters(printerName).Settings
                    Dim cSetting As String = If(SettingNames.ContainsKey(kv.Key), SettingNames(kv.Key), "Setting" & kv.Key.ToString)
                    aSettings.Add(cSetting & "=" & kv.Value.ToString)
                Next
            End If
            aSettings.Add("Title=" & oOption.Title)
            aSettings.Add("PageScaling=" & oOption.PageScaling.ToString)
            aSettings.Add("AutoRotateCenter=" & oOption.AutoRotateCenter.ToString)
            aSettings.Add("SourceFile=" & _selected.FileName)
            aSettings.Add("StartPage=" & startPage.ToString)
            aSettings.Add("EndPage=" & endPage.ToString)

            PrinterFolder.Print(cPrinter, aPdf, aSettings)
            Return 1
        End Function

#End Region

    End Class

End Namespace
