' Moves the rows of the library DataSet's first table out to an Excel sheet and back again, and
' collects the Inventor part files under the library root. Export starts a visible Excel, writes a
' header row and one sheet row per DataRow, and keeps the workbook in the fields _workBook and
' _workSheet. Import reads those same cells back by row index, so it needs a prior export and an
' unchanged row count and order. It then saves the DataSet through BibliothekSpeichern and closes
' the workbook. The iPart routine can first drop rows whose file is missing, then attaches to or
' starts Inventor, fills _cAllPartFiles recursively and calls GetInventorFileInfos.
Imports System.Resources
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection.Assembly
Imports Microsoft.Win32
Imports System.Management
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports SpeedUp_Config.myLib
Imports NetOffice
Imports NetOffice.ExcelApi
Imports Ionic.Zip
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.ComponentModel

Partial Public Class frm_Basis
    Inherits System.Windows.Forms.Form

    ' Inventor

    ' Excel

    ' Partfiles einlesen

#Region "Export / Import  Excel"
    ''' <summary>
    ''' Row 1 of the sheet holds the headers, and DataRow i goes to sheet row i+2 because Excel rows
    ''' start at 1. Columns 8 to 10 (IMG1, IMG2, ART) get headers but no values.
    ''' </summary>
    Private Sub Excel_Click(sender As Object, e As EventArgs) Handles bt_Export.Click
        Dim strStatus As String
        Dim i As Long
        ' The current status text is saved so it can be restored once the export finishes.
        strStatus = ToolStripStatusLabel1.Text


        Try
            Dim app = New NetOffice.ExcelApi.Application()
            ' Excel alerts are turned off, and the window is left visible so the user can edit the
            ' sheet before importing.
            app.DisplayAlerts = False
            app.Visible = True

            With app
                bt_Import.Enabled = True
                ' The workbook and sheet stay in form fields, and Import_Click later reads from
                ' this same open sheet.
                _workBook = app.Workbooks.Add()
                _workSheet = CType(_workBook.Worksheets(1), Worksheet)
                i = 0
                ' Kopfsatz
                _workSheet.Cells(i + 1, 1).Value = "ID"
                _workSheet.Cells(i + 1, 2).Value = "MUTTER_PFAD"
                _workSheet.Cells(i + 1, 3).Value = "MUTTER_NAME"
                _workSheet.Cells(i + 1, 4).Value = "MUTTER_DATE"
                _workSheet.Cells(i + 1, 5).Value = "TOCHTER_PFAD"          ' mit Tochter-Name
                _workSheet.Cells(i + 1, 6).Value = "TOCHTER_NAME"
                _workSheet.Cells(i + 1, 7).Value = "KOPF"
                _workSheet.Cells(i + 1, 8).Value = "IMG1"
                _workSheet.Cells(i + 1, 9).Value = "IMG2"
                _workSheet.Cells(i + 1, 10).Value = "ART"
                _workSheet.Cells(i + 1, 11).Value = "COL01"
                _workSheet.Cells(i + 1, 12).Value = "COL02"
                _workSheet.Cells(i + 1, 13).Value = "COL03"
                _workSheet.Cells(i + 1, 14).Value = "COL04"
                _workSheet.Cells(i + 1, 15).Value = "COL05"
                _workSheet.Cells(i + 1, 16).Value = "COL06"
                _workSheet.Cells(i + 1, 17).Value = "COL07"
                _workSheet.Cells(i + 1, 18).Value = "COL08"
                _workSheet.Cells(i + 1, 19).Value = "COL09"

                ' For example, with 3 table rows the rows go to sheet rows 2, 3 and 4, and the
                ' status shows "0 / 2" up to "2 / 2".
                For i = 0 To _myEditDataSet.Tables(0).Rows.Count - 1
                    ' Export
                    ToolStripStatusLabel1.Text = "Export : " & i.ToString & " / " & (_myEditDataSet.Tables(0).Rows.Count - 1).ToString
                    _workSheet.Cells(i + 2, 1).Value = _myEditDataSet.Tables(0).Rows(i).Item("ID")
                    _workSheet.Cells(i + 2, 2).Value = _myEditDataSet.Tables(0).Rows(i).Item("MUTTER_PFAD")
                    _workSheet.Cells(i + 2, 3).Value = _myEditDataSet.Tables(0).Rows(i).Item("MUTTER_NAME")
                    _workSheet.Cells(i + 2, 4).Value = _myEditDataSet.Tables(0).Rows(i).Item("MUTTER_DATE")
                    _workSheet.Cells(i + 2, 5).Value = _myEditDataSet.Tables(0).Rows(i).Item("TOCHTER_PFAD")    ' mit Tochter-Name
                    _workSheet.Cells(i + 2, 6).Value = _myEditDataSet.Tables(0).Rows(i).Item("TOCHTER_NAME")
                    _workSheet.Cells(i + 2, 7).Value = _myEditDataSet.Tables(0).Rows(i).Item("KOPF")
                    ' An exception on any COL cell is swallowed here. The remaining COL cells of
                    ' that row stay blank, and the export goes on with the next row.
                    Try
                        ' Col 11 bis 19 können ganz leer sein
                        _workSheet.Cells(i + 2, 11).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL01")
                        _workSheet.Cells(i + 2, 12).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL02")
                        _workSheet.Cells(i + 2, 13).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL03")
                        _workSheet.Cells(i + 2, 14).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL04")
                        _workSheet.Cells(i + 2, 15).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL05")
                        _workSheet.Cells(i + 2, 16).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL06")
                        _workSheet.Cells(i + 2, 17).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL07")
                        _workSheet.Cells(i + 2, 18).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL08")
                        _workSheet.Cells(i + 2, 19).Value = _myEditDataSet.Tables(0).Rows(i).Item("COL09")
                    Catch ex As Exception

                    End Try
                Next


            End With
            bt_Import.Enabled = True
            MessageBox.Show("Daten nach Excel exportiert !", "Excel Export ...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            MessageBox.Show("Fehler beim Export aus Excel" & ex.Message, "Excel Export ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ToolStripStatusLabel1.Text = strStatus
    End Sub

    ''' <summary>
    ''' Rows are matched by index only, not by ID. Each table row i takes its values from sheet row
    ''' i+2. ID and columns 8 to 10 are never read back. Sheet rows beyond the table's row count are
    ''' ignored, and reordered sheet rows land on the wrong DataRow.
    ''' </summary>
    Private Sub Import_Click(sender As Object, e As EventArgs) Handles bt_Import.Click
        Dim i As Integer
        Dim strStatus As String = ToolStripStatusLabel1.Text

        Try
            ' Import Excel = > myEditDataSet
            For i = 0 To _myEditDataSet.Tables(0).Rows.Count - 1
                ToolStripStatusLabel1.Text = "Import : " & i.ToString & " / " & (_myEditDataSet.Tables(0).Rows.Count - 1).ToString

                ' An exception in any of these assignments, except the date, jumps to the outer
                ' Catch. Rows already changed keep their new values in the DataSet, but nothing is
                ' saved and the workbook stays open.
                _myEditDataSet.Tables(0).Rows(i).Item("MUTTER_PFAD") = _workSheet.Cells(i + 2, 2).Value
                _myEditDataSet.Tables(0).Rows(i).Item("MUTTER_NAME") = _workSheet.Cells(i + 2, 3).Value
                Try
                    ' Falls String zu lange oder Date noch nicht gesetzt wurde !!
                    _myEditDataSet.Tables(0).Rows(i).Item("MUTTER_DATE") = _workSheet.Cells(i + 2, 4).Value
                Catch ex As Exception
                    _myEditDataSet.Tables(0).Rows(i).Item("MUTTER_DATE") = DBNull.Value
                End Try
                _myEditDataSet.Tables(0).Rows(i).Item("TOCHTER_PFAD") = _workSheet.Cells(i + 2, 5).Value
                _myEditDataSet.Tables(0).Rows(i).Item("TOCHTER_NAME") = _workSheet.Cells(i + 2, 6).Value
                _myEditDataSet.Tables(0).Rows(i).Item("KOPF") = _workSheet.Cells(i + 2, 7).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL01") = _workSheet.Cells(i + 2, 11).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL02") = _workSheet.Cells(i + 2, 12).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL03") = _workSheet.Cells(i + 2, 13).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL04") = _workSheet.Cells(i + 2, 14).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL05") = _workSheet.Cells(i + 2, 15).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL06") = _workSheet.Cells(i + 2, 16).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL07") = _workSheet.Cells(i + 2, 17).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL08") = _workSheet.Cells(i + 2, 18).Value
                _myEditDataSet.Tables(0).Rows(i).Item("COL09") = _workSheet.Cells(i + 2, 19).Value
            Next

            ' xml write back
            BibliothekSpeichern()
            MessageBox.Show("Daten aus Excel übernommen und gespeichert !", "Excel Import ...", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ' Import is disabled and the workbook closed only after a successful save. When the
            ' save fails, e.g. on a read-only file, the sheet stays open and the import can be
            ' repeated.
            bt_Import.Enabled = False
            _workBook.Close()
            ToolStripStatusLabel1.Text = strStatus
        Catch ex As Exception
            MessageBox.Show("Fehler beim Import aus Excel" & ex.Message, "Excel Import ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the library database as a serialized DataSet (PartFillList reads it back with
    ''' DataSet.ReadXml). The new XML goes to a separate file first; the old file is deleted only
    ''' after that file is complete, and is then replaced by it.
    ''' </summary>
    Private Sub BibliothekSpeichern()
        ' FileMode.Create overwrites a .tmp file left over from an earlier failed save.
        Dim strTmpPfad As String = _myCfg.Bib.BibliotheksPfad & ".tmp"
        Dim myIPartStandardDBsFile As New FileStream(strTmpPfad, FileMode.Create)
        Try
            ' The Finally block closes the stream even when serialization throws. The exception
            ' then reaches the caller before the existing library file is touched.
            Dim myIPartStandardDBsSerializer As New XmlSerializer(GetType(DataSet))
            myIPartStandardDBsSerializer.Serialize(myIPartStandardDBsFile, _myEditDataSet)
        Finally
            myIPartStandardDBsFile.Close()
        End Try
        ' The old file is deleted first because File.Move fails when the target already exists.
        ' Between the delete and the move, only the .tmp file holds the data.
        If File.Exists(_myCfg.Bib.BibliotheksPfad) Then
            File.Delete(_myCfg.Bib.BibliotheksPfad)
        End If
        File.Move(strTmpPfad, _myCfg.Bib.BibliotheksPfad)
    End Sub
#End Region

#Region "Read iParts"
    ''' <summary>
    ''' Pressing OK makes the row cleanup remove rows from the DataSet in memory only; this routine
    ''' does not save them. Inventor is quit at the end only if this routine started it.
    ''' </summary>
    Private Sub ReadiParts_Click(sender As Object, e As EventArgs) Handles bt_ReadiParts.Click
        Dim strStatus As String = ToolStripStatusLabel1.Text
        Dim bInvStarted As Boolean = False

        ' The array is reset to two empty slots before GetPartFiles refills it from index 0.
        ReDim _cAllPartFiles(1)
        Dim result = MessageBox.Show("Sind alle Dateien aus dem Vault abgerufen ?" & vbNewLine & "" & vbNewLine &
                                     "Mit OK werden alle im Arbeitsbereich nicht " & vbNewLine &
                                     "" & vbNewLine &
                                     "vorhandenen Dateien aus der Datenbank gelöscht !",
                                     "Speedip Bibliothek", MessageBoxButtons.OKCancel,
                                     MessageBoxIcon.Question)

        If result = DialogResult.OK Then
            ' Delete iParts, wenn kein entsprechendes File existiert
            Dim rows() As DataRow = _myEditDataSet.Tables(0).Select()
            For Each row As DataRow In rows
                ' The path is built from the root plus column 3 plus column 2. For example, root
                ' "C:\Bib", "Norm" and "a.ipt" give "C:\Bib\Norm\a.ipt".
                Dim aktFolder As String = tb_BibliotheksRoot.Text & "\" & row.Item(3).ToString & "\" & row.Item(2).ToString
                If Not File.Exists(aktFolder) Then
                    row.Delete()
                End If
            Next
        End If

        ToolStripStatusLabel1.Text = "Inventor wird gestartet ...."
        ' Attaches to a running Inventor. If none is running, the field is cleared and a
        ' hidden instance is started below.
        Try
            ' GetActiveObject throws when no Inventor instance is running, which leaves _oApp as
            ' Nothing.
            _oApp = CType(System.Runtime.InteropServices.Marshal.GetActiveObject("Inventor.Application"), Inventor.Application)
        Catch ex As Exception
            _oApp = Nothing
        End Try

        If _oApp Is Nothing Then
            ' bInvStarted records that this routine owns the hidden instance, so only that
            ' instance is quit afterwards.
            _oApp = CType(CreateObject("Inventor.Application"), Inventor.Application)
            _oApp.Visible = False
            bInvStarted = True
        End If
        ' The file counter is reset so GetPartFiles writes from index 0.
        _lNoPartFiles = 0
        _lNoPartFiles = 0
        GetPartFiles(tb_BibliotheksRoot.Text)
        Try
            ' A failure here is only reported, and the Inventor cleanup below still runs.
            GetInventorFileInfos()
        Catch ex As Exception
            MessageBox.Show("GetiPartFactoriesForActiveProject Error : " & ex.Message)
        End Try

        Try

            ' An Inventor the user already had open is left running, with SilentOperation set back
            ' to False. Errors during quit or reset are ignored.
            If bInvStarted Then
                _oApp.Quit()
            Else
                _oApp.SilentOperation = False
            End If
        Catch ex As Exception

        End Try


        ToolStripStatusLabel1.Text = strStatus
    End Sub

    ''' <summary>
    ''' The .ipt files of strRootDir are appended to _cAllPartFiles starting at _lNoPartFiles. The
    ''' routine then recurses into every subfolder except the OldVersions folder directly below
    ''' strRootDir. An empty path ends the call at once.
    ''' </summary>
    Private Sub GetPartFiles(strRootDir As String)
        Try
            If strRootDir.Length = 0 Then
                Exit Sub
            End If
            Dim cTemp As String()
            Dim lAnzFiles As Long
            Dim strRootDirOV As String
            cTemp = Directory.GetFiles(strRootDir, "*.ipt")
            lAnzFiles = cTemp.Count

            If lAnzFiles > 0 Then
                ' The free slots are Length minus _lNoPartFiles. For example, with length 2, count
                ' 0 and 3 files, 3 > 2, so the upper bound becomes 2+3-1=4. Indices 0 to 2 are
                ' filled and the count becomes 3. Slots past _lNoPartFiles can stay empty.
                If lAnzFiles > (_cAllPartFiles.Length - _lNoPartFiles) Then
                    ReDim Preserve _cAllPartFiles(_cAllPartFiles.Length + lAnzFiles - 1)
                End If
                For i = _lNoPartFiles To _lNoPartFiles + lAnzFiles - 1
                    _cAllPartFiles(i) = cTemp(i - _lNoPartFiles)
                Next
                _lNoPartFiles += lAnzFiles
            End If

            ' The trailing-backslash check keeps the OldVersions path in the same form as the
            ' paths GetDirectories returns. The ordinal comparison is case-sensitive, so a folder
            ' whose name differs only in case is still searched.
            If strRootDir.EndsWith("\") Then
                strRootDirOV = strRootDir & "OldVersions"
            Else
                strRootDirOV = strRootDir & "\OldVersions"
            End If

            Dim dFolders() As String = Directory.GetDirectories(strRootDir)
            For Each item As String In dFolders
                If String.Compare(item, strRootDirOV, StringComparison.Ordinal) <> 0 Then
                    GetPartFiles(item)
                End If
            Next
        Catch ex As Exception
            ' An error shows one message per failing folder. Files already collected are kept, and
            ' the caller's loop goes on with the next sibling folder.
            MessageBox.Show("GetPartFiles Error : " & ex.Message)
        End Try
    End Sub


#End Region

End Class
