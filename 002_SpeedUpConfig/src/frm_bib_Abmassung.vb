' Scans the library's Inventor part files and keeps one row per file in the first table of
' _myEditDataSet, keyed by file name plus folder path relative to the library root.
' GetInventorFileInfos opens each part invisibly, adds a row for a new file or refreshes a row
' whose saved time changed, fills configured columns from document properties and classifies iPart
' factories. GetThumb and ImageToByteArray supply the bytes stored in IMG1 and IMG2, and
' DefaultXMLFile returns a schema with those same columns. The remaining handlers cover links,
' registration, the setup dialog and a PDF preview: a file must be dropped on lbPreView before
' bt_PreView prints it with the stamp set chosen in cb_StampRow.
Imports System.IO
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Inventor
Imports System.Runtime.InteropServices


Partial Public Class frm_Basis
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' The whole pass runs in Inventor's silent mode so that opening many files raises no dialogs.
    ''' Any exception other than a failed open, such as an unknown property name in Enum.Parse or a
    ''' document that is not a part, ends the whole loop. The Finally blocks still close the current
    ''' document and switch silent mode off.
    ''' </summary>
    Private Sub GetInventorFileInfos()

        Dim x As Long = 0
        _oApp.SilentOperation = True
        Try

            For Each oPart In _cAllPartFiles

                x += 1
                ToolStripStatusLabel1.Text = "Processing parts: " & x & " of " & (_cAllPartFiles.Length - 1) & "  -  " & oPart


                Dim oDoc As Document
                Dim oDocPart As PartDocument
                Dim oProps As myInvLib.InvPropsCls
                Dim cFileName As String
                Dim dSavedDate As Date
                Dim cPfad As String
                Dim cMutterStat As String

                Try
                    ' The second argument opens the document without a visible window. A file that
                    ' cannot be opened is skipped with no status change and no row.
                    oDoc = _oApp.Documents.Open(oPart, False)
                Catch ex As Exception
                    Continue For
                End Try

                Try
                    ' This implicit conversion only succeeds for part documents; for any other
                    ' document type the exception closes the document and leaves the method.
                    oDocPart = oDoc

                    ' The form field holds the path of the document currently being processed.
                    _cFullFileName = oDoc.FullFileName
                    oProps = New myInvLib.InvPropsCls(oDoc)

                    cFileName = IO.Path.GetFileName(oDocPart.FullFileName)
                    dSavedDate = IO.File.GetLastWriteTime(oDocPart.FullFileName)
                    cPfad = IO.Path.GetDirectoryName(oDocPart.FullFileName)
                    ' Removes the library root from the folder. For example, with a root of C:\Lib
                    ' and a folder of C:\Lib\Screws\M6, the stored path is \Screws\M6.
                    cPfad = cPfad.Replace(tb_BibliotheksRoot.Text, "")
                    ' Single quotes are doubled so names like O'Ring.ipt become 'O''Ring.ipt'
                    ' inside the DataTable.Select filter string.
                    cMutterStat = "MUTTER_NAME = '" & cFileName.Replace("'", "''") & "' AND MUTTER_PFAD = '" & cPfad.Replace("'", "''") & "'"


                    ' No match means a new row is built; otherwise only the first match is used.
                    Dim aFoundDataRows() As DataRow = _myEditDataSet.Tables(0).Select(cMutterStat)
                    If aFoundDataRows.Count = 0 Then
                        Dim odtr As DataRow = _myEditDataSet.Tables(0).NewRow
                        odtr("MUTTER_NAME") = cFileName
                        odtr("MUTTER_PFAD") = cPfad
                        odtr("ART") = "IPT"
                        odtr("MUTTER_DATE") = dSavedDate
                        ' A single space, not an empty string, is stored. Because the update
                        ' branch only fills these columns when their text length is 0, a space
                        ' counts as already filled.
                        odtr("TOCHTER_PFAD") = " "
                        odtr("TOCHTER_NAME") = " "
                        odtr("KOPF") = " "
                        odtr("IMG1") = ImageToByteArray(GetThumb(oDocPart.FullFileName))
                        ' IMG2 holds an icon taken from ImageList1 by index: 6 for plain parts, 8
                        ' for custom factories and 9 for standard factories.
                        odtr("IMG2") = ImageToByteArray(ImageList1.Images(6))

                        ' Each _myHeadData entry names a target column in arr(0) and a source in
                        ' arr(3). An empty source leaves the column alone, and a source without
                        ' "->" is copied literally. Otherwise the text is read as a type letter at
                        ' position 0 and a property name from position 3 on. For example,
                        ' "E->Name" selects Design with the enum member Name.
                        For Each arr As String() In _myHeadData
                            Dim cFldName As String = arr(0)
                            If arr(3).Length > 0 Then   'HierarchienFeldname
                                If InStr(arr(3), "->") > 0 Then
                                    Dim cProp As String = arr(3).Substring(3)
                                    Dim cPropTyp As String = arr(3).Substring(0, 1)
                                    If cProp.Length > 0 Then
                                        ' U reads a property by name through the InvPropsCls
                                        ' indexer. I, D and E parse the name into the matching
                                        ' Inventor enum, which throws on a name it does not know.
                                        ' Any other letter leaves the column unchanged.
                                        Select Case cPropTyp
                                            Case "U"
                                                odtr(cFldName) = oProps(cProp, "", myInvLib.InvPropsCls.ValExpEnum.Expression)
                                            Case "I"
                                                Dim oProp As PropertiesForSummaryInformationEnum = DirectCast([Enum].Parse(GetType(PropertiesForSummaryInformationEnum), cProp), PropertiesForSummaryInformationEnum)
                                                odtr(cFldName) = oProps.InvSum(oProp, myInvLib.InvPropsCls.ValExpEnum.Expression)

                                            Case "D"
                                                Dim oProp As PropertiesForDocSummaryInformationEnum = DirectCast([Enum].Parse(GetType(PropertiesForDocSummaryInformationEnum), cProp), PropertiesForDocSummaryInformationEnum)
                                                odtr(cFldName) = oProps.DocSum(oProp, myInvLib.InvPropsCls.ValExpEnum.Expression)

                                            Case "E"
                                                Dim oProp As PropertiesForDesignTrackingPropertiesEnum = DirectCast([Enum].Parse(GetType(PropertiesForDesignTrackingPropertiesEnum), cProp), PropertiesForDesignTrackingPropertiesEnum)
                                                odtr(cFldName) = oProps.Design(oProp, myInvLib.InvPropsCls.ValExpEnum.Expression)
                                        End Select
                                    End If
                                Else
                                    odtr(cFldName) = arr(3)
                                End If
                            End If
                        Next arr

                        ' iPart factories are marked USER or NORM and get the matching configured
                        ' defaults for the child path, child name and header. Other parts keep ART
                        ' = IPT and only get the library header default.
                        If oDocPart.ComponentDefinition.IsiPartFactory Then
                            If oDocPart.ComponentDefinition.iPartFactory.CustomFactory Then
                                odtr("ART") = "USER"
                                odtr("IMG2") = ImageToByteArray(ImageList1.Images(8))
                                odtr("TOCHTER_PFAD") = _myCfg.Bib.DefCustomPfad
                                odtr("TOCHTER_NAME") = _myCfg.Bib.DefCustomName
                                odtr("KOPF") = _myCfg.Bib.DefCustomKopf
                            End If
                            If oDocPart.ComponentDefinition.iPartFactory.CustomFactory = False Then
                                odtr("IMG2") = ImageToByteArray(ImageList1.Images(9))
                                odtr("ART") = "NORM"
                                odtr("TOCHTER_PFAD") = _myCfg.Bib.DefNormPfad
                                odtr("TOCHTER_NAME") = _myCfg.Bib.DefNormName
                                odtr("KOPF") = _myCfg.Bib.DefNormKopf
                            End If
                        Else
                            odtr("KOPF") = _myCfg.Bib.DefBiboKopf
                        End If

                        ' Adding the row is also what makes the file findable by the Select filter
                        ' on a later scan.
                        _myEditDataSet.Tables(0).Rows.Add(odtr)

                    Else
                        Dim cDatum As String
                        Dim cUhr As String

                        Try
                            ' A stored date that is DBNull or cannot be converted falls back to
                            ' fixed strings. This leads to a refresh unless the file's own short
                            ' date and time render to exactly those strings.
                            cDatum = CDate(aFoundDataRows(0)("MUTTER_DATE")).ToShortDateString
                            cUhr = CDate(aFoundDataRows(0)("MUTTER_DATE")).ToShortTimeString
                        Catch ex As Exception
                            cDatum = "1.1.1980"
                            cUhr = "12:00:00"
                        End Try

                        ' The row is refreshed when the short date or the short time differs.
                        ' The comparison is at minute resolution and depends on the current culture.
                        If dSavedDate.ToShortDateString <> cDatum OrElse dSavedDate.ToShortTimeString <> cUhr Then
                            ' ART is reset to IPT and may then be overwritten by the factory
                            ' checks below. Thumbnail, date and all configured columns are always
                            ' rewritten on a refresh.
                            aFoundDataRows(0)("ART") = "IPT"
                            aFoundDataRows(0)("IMG1") = ImageToByteArray(GetThumb(oDocPart.FullFileName))
                            aFoundDataRows(0)("IMG2") = ImageToByteArray(ImageList1.Images(6))
                            aFoundDataRows(0)("MUTTER_DATE") = dSavedDate


                            For Each arr As String() In _myHeadData
                                Dim cFldName As String = arr(0)
                                If arr(3).Length > 0 Then   'HierarchienFeldname
                                    If InStr(arr(3), "->") > 0 Then
                                        Dim cProp As String = arr(3).Substring(3)
                                        Dim cPropTyp As String = arr(3).Substring(0, 1)
                                        If cProp.Length > 0 Then
                                            Select Case cPropTyp
                                                Case "U"
                                                    aFoundDataRows(0)(cFldName) = oProps(cProp, "", myInvLib.InvPropsCls.ValExpEnum.Expression)
                                                Case "I"
                                                    Dim oProp As PropertiesForSummaryInformationEnum = DirectCast([Enum].Parse(GetType(PropertiesForSummaryInformationEnum), cProp), PropertiesForSummaryInformationEnum)
                                                    aFoundDataRows(0)(cFldName) = oProps.InvSum(oProp, myInvLib.InvPropsCls.ValExpEnum.Expression)

                                                Case "D"
                                                    Dim oProp As PropertiesForDocSummaryInformationEnum = DirectCast([Enum].Parse(GetType(PropertiesForDocSummaryInformationEnum), cProp), PropertiesForDocSummaryInformationEnum)
                                                    aFoundDataRows(0)(cFldName) = oProps.DocSum(oProp, myInvLib.InvPropsCls.ValExpEnum.Expression)

                                                Case "E"
                                                    Dim oProp As PropertiesForDesignTrackingPropertiesEnum = DirectCast([Enum].Parse(GetType(PropertiesForDesignTrackingPropertiesEnum), cProp), PropertiesForDesignTrackingPropertiesEnum)
                                                    aFoundDataRows(0)(cFldName) = oProps.Design(oProp, myInvLib.InvPropsCls.ValExpEnum.Expression)
                                            End Select
                                        End If
                                    Else
                                        aFoundDataRows(0)(cFldName) = arr(3)
                                    End If
                                End If
                            Next arr

                            If oDocPart.ComponentDefinition.IsiPartFactory Then
                                If oDocPart.ComponentDefinition.iPartFactory.CustomFactory Then
                                    aFoundDataRows(0)("IMG2") = ImageToByteArray(ImageList1.Images(8))
                                    aFoundDataRows(0)("ART") = "USER"
                                    ' Unlike new rows, an existing row keeps any non-empty child
                                    ' path, child name and header, so only blank values take the
                                    ' configured defaults.
                                    If aFoundDataRows(0)("TOCHTER_PFAD").ToString.Length = 0 Then aFoundDataRows(0)("TOCHTER_PFAD") = _myCfg.Bib.DefCustomPfad
                                    If aFoundDataRows(0)("TOCHTER_NAME").ToString.Length = 0 Then aFoundDataRows(0)("TOCHTER_NAME") = _myCfg.Bib.DefCustomName
                                    If aFoundDataRows(0)("KOPF").ToString.Length = 0 Then aFoundDataRows(0)("KOPF") = _myCfg.Bib.DefCustomKopf
                                End If

                                If oDocPart.ComponentDefinition.iPartFactory.CustomFactory = False Then
                                    aFoundDataRows(0)("IMG2") = ImageToByteArray(ImageList1.Images(9))
                                    aFoundDataRows(0)("ART") = "NORM"
                                    If aFoundDataRows(0)("TOCHTER_PFAD").ToString.Length = 0 Then aFoundDataRows(0)("TOCHTER_PFAD") = _myCfg.Bib.DefNormPfad
                                    If aFoundDataRows(0)("TOCHTER_NAME").ToString.Length = 0 Then aFoundDataRows(0)("TOCHTER_NAME") = _myCfg.Bib.DefNormName
                                    If aFoundDataRows(0)("KOPF").ToString.Length = 0 Then aFoundDataRows(0)("KOPF") = _myCfg.Bib.DefNormKopf
                                End If

                            Else
                                If aFoundDataRows(0)("KOPF").ToString.Length = 0 Then aFoundDataRows(0)("KOPF") = _myCfg.Bib.DefBiboKopf

                            End If

                        End If

                    End If

                Finally
                    ' True skips saving, so the scan never writes to the part files.
                    oDoc.Close(True)
                End Try

            Next oPart

        Finally
            ' Silent mode is switched off even when an exception leaves the loop.
            _oApp.SilentOperation = False
        End Try

    End Sub

    ''' <summary>
    ''' Encodes the image as GIF bytes for the image columns. On any failure, including a Nothing
    ''' image from GetThumb, it shows the message and the stack trace in two boxes and returns
    ''' Nothing.
    ''' </summary>
    Private Function ImageToByteArray(imageIn As System.Drawing.Image) As Byte()
        Try
            Dim ms As New MemoryStream()
            imageIn.Save(ms, Imaging.ImageFormat.Gif)
            Return ms.ToArray()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("ImageToByteArray Error : " & ex.Message)
            System.Windows.Forms.MessageBox.Show("ImageToByteArray Error : " & ex.StackTrace)
            Return Nothing
        End Try
    End Function

    Private Function GetThumb(cDatei As String) As System.Drawing.Image

        Try
            ' The shell thumbnail is taken at its extra-large size. On failure the two error boxes
            ' are shown and Nothing is returned, which ImageToByteArray then reports again.
            Using MyFile = Microsoft.WindowsAPICodePack.Shell.ShellFile.FromFilePath(cDatei)
                Dim image = MyFile.Thumbnail
                Return image.ExtraLargeBitmap
            End Using
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("GetThumb Error : " & ex.Message)
            System.Windows.Forms.MessageBox.Show("GetThumb Error : " & ex.StackTrace)
            Return Nothing
        End Try

    End Function



    Private Sub tb_Eval_Leave(sender As Object, e As EventArgs) Handles tb_Eval.Leave
        ' Each text left in the box is added to its autocomplete list once, and empty text is
        ' added as well.
        If tb_Eval.AutoCompleteCustomSource.Contains(tb_Eval.Text) = False Then tb_Eval.AutoCompleteCustomSource.Add(tb_Eval.Text)
    End Sub

    ''' <summary>
    ''' Each link handler here passes a fixed web address to Process.Start, which opens it with the
    ''' system's default handler.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Process.Start("https://help.example/63fF")
    End Sub

    Private Sub ll_Druckdatum_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_Druckdatum.LinkClicked
        Process.Start("https://help.example/zXbp")
    End Sub

    Private Sub ll_PDF_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_PDF.LinkClicked
        Process.Start("https://help.example/tV8u")
    End Sub
    Private Sub LinkLabel6_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Process.Start("https://help.example/w13Z")
    End Sub

    Private Sub LinkLabel12_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel12.LinkClicked
        Process.Start("https://help.example/iz8q")
    End Sub

    Private Sub LinkLabel8_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Process.Start("https://help.example/j5nk")
    End Sub

    Private Sub LinkLabel9_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Process.Start("https://help.example/aF8A")
    End Sub

    ''' <summary>
    ''' LinkLabel10 and LinkLabel1 open the same address.
    ''' </summary>
    Private Sub LinkLabel10_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        Process.Start("https://goo.gl/mtHVvG")
    End Sub
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://goo.gl/mtHVvG")
    End Sub


    Private Sub bt_Go_Click(sender As Object, e As EventArgs) Handles bt_Go.Click
        MsgBox("nicht da")
        Exit Sub

    End Sub

    Private Sub Register_Click(sender As Object, e As EventArgs) Handles bt_Register.Click
        ' When registration is already recorded, only a confirmation is shown. Otherwise
        ' _oLic.Manuell is called with the helper library's file name.
        If _oLic.RegisterStatus Then
            MessageBox.Show("Speedup ist registriert - Vielen Dank !.", "Registriert", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            _oLic.Manuell("SpeedUp_Helper.dll")
        End If

    End Sub

    ''' <summary>
    ''' The schema describes a DataSet with one table named Table. Its image columns are
    ''' base64Binary, matching the byte arrays from ImageToByteArray, and MUTTER_DATE is dateTime,
    ''' matching the value compared during the scan. Every column has minOccurs 0, so rows may leave
    ''' any of them out.
    ''' </summary>
    Public Function DefaultXMLFile() As String
        Dim cErg As String

        cErg = "<?xml version=""1.0""?>         " & vbCrLf _
             & "<DataSet>         " & vbCrLf _
             & "  <xs:schema id=""NewDataSet"" xmlns="""" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata"">         " & vbCrLf _
             & "    <xs:element name=""NewDataSet"" msdata:IsDataSet=""true"" msdata:UseCurrentLocale=""true"">         " & vbCrLf _
             & "      <xs:complexType>         " & vbCrLf _
             & "        <xs:choice minOccurs=""0"" maxOccurs=""unbounded"">         " & vbCrLf _
             & "          <xs:element name=""Table"">                     <xs:complexType>         " & vbCrLf _
             & "              <xs:sequence>         " & vbCrLf _
             & "                <xs:element name=""ID"" type=""xs:int"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""IMG1"" type=""xs:base64Binary"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""MUTTER_NAME"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""MUTTER_PFAD"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""MUTTER_DATE"" type=""xs:dateTime"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""TOCHTER_PFAD"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""TOCHTER_NAME"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""KOPF"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""IMG2"" type=""xs:base64Binary"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""ART"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL01"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL02"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL03"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL04"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL05"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL06"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL07"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL08"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "                <xs:element name=""COL09"" type=""xs:string"" minOccurs=""0"" />         " & vbCrLf _
             & "              </xs:sequence>         " & vbCrLf _
             & "            </xs:complexType>         " & vbCrLf _
             & "          </xs:element>         " & vbCrLf _
             & "        </xs:choice>         " & vbCrLf _
             & "      </xs:complexType>         " & vbCrLf _
             & "    </xs:element>         " & vbCrLf _
             & "  </xs:schema>         " & vbCrLf _
             & "</DataSet>         "

        Return cErg

    End Function


    Private Sub ChangeEnv_Click(sender As Object, e As EventArgs) Handles bt_ChangeEnv.Click

        Dim oEnv As New frm_BasSetup
        oEnv.ShowDialog()
        ' After OK, the process kills itself right after the message. The program therefore ends
        ' at once, without normal form shutdown, and the user must start it again to load the new
        ' setup.
        If oEnv.DialogResult = System.Windows.Forms.DialogResult.OK Then
            MessageBox.Show("Konfig Programm bitte neu starten !")
            Dim oPrg As Process
            oPrg = Process.GetCurrentProcess
            oPrg.Kill()
        End If

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

        Dim oApp As Inventor.Application = GetInventorApp()

        ' The selection form opens modelessly with the active document of the Inventor instance
        ' returned by GetInventorApp.
        Dim ofrm As New frm_SelModelState(_myCfg, oApp.ActiveDocument)
        ofrm.Show()

    End Sub


    Private Sub lbPreView_DragEnter(sender As Object, e As DragEventArgs) Handles lbPreView.DragEnter
        ' Any drag is accepted here, and the drop handler filters for file drops.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub lbPreView_DragDrop(sender As Object, e As DragEventArgs) Handles lbPreView.DragDrop

        If e.Data.GetDataPresent("FileDrop", True) Then
            bt_PreView.Visible = True
            lbPreView.Visible = False
            Dim MyFiles() As String
            ' Assign the files to an array.
            MyFiles = e.Data.GetData("FileDrop")
            ' Only the first dropped file is kept, and it is the file bt_PreView_Click prints.
            cPdfFileName = MyFiles(0)

            ' Each stamp set is a configuration table whose name starts with PDF_PRT_. The combo
            ' lists them in the same order, so its SelectedIndex is also the index into aPdfSets.
            aPdfSets = _myCfg.Cfg_Tables_Get("PDF_PRT_")

            cb_StampRow.Items.Clear()

            For iRow As Integer = 0 To aPdfSets.Count - 1
                Dim aDtRow As ArrayList = _myCfg.ReadXmlArray(aPdfSets(iRow).ToString)
                ' The label for each set is the Satzname column of that table's first row.
                cb_StampRow.Items.Add(aDtRow(0)(myPdfLib.Pdf.Satzname).ToString)
            Next

            ' With no PDF_PRT_ tables the combo stays empty, and no index is selected.
            If cb_StampRow.Items.Count > 0 Then cb_StampRow.SelectedIndex = 0
            cb_StampRow.Enabled = True

        End If
    End Sub

    Private Sub bt_PreView_Click(sender As Object, e As EventArgs) Handles bt_PreView.Click

        Try

            Dim oLog As New myLib.ClsLog("TestPdf_Print")
            Dim oPdf As New myPdfLib.MyPdfCls(_myCfg)

            ' A failed print skips the log write and leaves the preview button visible. Any
            ' exception, including an index of -1 when the combo is empty, is caught without a
            ' message.
            oPdf.PrintPdf(_myCfg, cPdfFileName, aPdfSets(cb_StampRow.SelectedIndex), False, myPdfLib.EBomModus.Idw, oLog)
            oLog.WriteLog(myLib.LgSpdUp.Main, Nothing)
            ' After a successful print, the controls switch back so a new file can be dropped.
            bt_PreView.Visible = False
            lbPreView.Visible = True
            cb_StampRow.Enabled = False

        Catch ex As Exception

        End Try

    End Sub


End Class


''' <summary>
''' The bodies of these methods are empty, so calling them has no effect.
''' </summary>
Public Class mod_Dummy
    Public Sub OberflaechenSammelangabe()
    End Sub
    Public Sub ErstelleAbmassTabelle()
    End Sub
    Public Sub ErstellePruefTabelle()
    End Sub
End Class
