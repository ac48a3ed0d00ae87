' Loads one XML configuration file into a DataSet and gives seven section objects table-level read
' and write helpers over it. The constructor first resolves the file path: next to the executable,
' then a stored user value, then a setup dialog. It reads the file and only then builds the
' sections, each of which receives this instance. Readers turn DataTable rows into strings or
' string arrays, treating DBNull as an empty string and ">>" as a default marker. Callers or
' Ini_Import set Dirty, and save() writes the file, with a numbered backup, only while that flag
' is set.
Imports System.Xml
Imports System.Data
Imports System.IO


Namespace myLib
Public Class myCfgCls
    ''' <summary>
    ''' Used only during construction and closed right after the DataSet has been filled.
    ''' </summary>
    Private ReadOnly _xmlFile As XmlReader
    ''' <summary>
    ''' Holds every configuration table; every read and write in this class goes through it, and
    ''' save() serializes it back to FullXmlFileName.
    ''' </summary>
    Private ReadOnly _datSet As New DataSet
    ''' <summary>
    ''' Change flag behind Dirty; save() does nothing while it is False and clears it only after a
    ''' write.
    ''' </summary>
    Property _Dirty As Boolean = False

    ''' <summary>
    ''' Section objects created at the end of the constructor with a reference to this instance;
    ''' they stay Nothing when the constructor returns early on a first vault start.
    ''' </summary>
    Public Property Inv As myInvCfgCls
    Public Property Pdf As myPdfCfgCls
    Public Property Cnv As myCnvCfgCls
    Public Property Vlt As myVltCfgCls
    Public Property Vwr As myVwrCfgCls
    Public Property Job As myJobCfgCls
    Public Property Bib As myBiBoCfgCls

    ''' <summary>
    ''' Names of the per-user stored values: the configuration path, and the deploy state that must
    ''' read "RUN" before a vault start loads anything.
    ''' </summary>
    Public Const RegKeyName As String = "SPEEDUP_2"
    Public Const RegKeyNameDeploy As String = "SPEEDUP_2_FIRST"

    Public Sub New(Optional myDeploy As eDeploy = eDeploy.RunNormal)
        ' On a vault start the stored deploy value gates loading: any value other than "RUN"
        ' records "FIRST" and returns before a path is resolved or a table is loaded, leaving
        ' FullXmlFileName and all sections unset.
        If myDeploy = eDeploy.RunFromVault Then
            Dim regVal As String = MyTools.UserValueLoad(RegKeyNameDeploy, "")
            If regVal <> "RUN" Then
                MyTools.UserValueSave(RegKeyNameDeploy, "FIRST")
                Exit Sub
            End If
        End If

        ' Derives the default path next to the executable. Example: "C:\Tools\App.exe" becomes
        ' "c:\tools\app.SpeedUpCfg", and the second ToLower then gives "c:\tools\app.speedupcfg";
        ' for a path ending in ".dll" only the second Replace changes anything.
        _FullXmlFileName = Application.ExecutablePath
        _FullXmlFileName = FullXmlFileName.ToLower.Replace(".exe", ".SpeedUpCfg")
        _FullXmlFileName = FullXmlFileName.ToLower.Replace(".dll", ".SpeedUpCfg")
        'Xml File suchen
        If IO.File.Exists(FullXmlFileName) = False Then
            ' Fallback order: first the path stored under RegKeyName, then the setup dialog if
            ' that file is missing too.
            _FullXmlFileName = MyTools.UserValueLoad(RegKeyName, "")
            If IO.File.Exists(FullXmlFileName) = False Then
                Dim myForm As New frm_BasSetup
                myForm.ShowDialog()
                ' After OK the stored path is read again and is not re-checked for existence
                ' before loading; any other result aborts construction with an exception.
                If myForm.DialogResult = DialogResult.OK Then
                    _FullXmlFileName = MyTools.UserValueLoad(RegKeyName, "")
                Else
                    Throw New Exception("Keine Konfiguration gefunden")
                End If
            End If
        End If
        'Xml File laden
        _xmlFile = XmlReader.Create(FullXmlFileName, New XmlReaderSettings())
        ' ReadXml creates the tables and columns from the file; an inline schema, as save() writes
        ' it, supplies the column types.
        _datSet.ReadXml(_xmlFile)
        _xmlFile.Close()

        ' Sections are created after loading, so any table access they make through this instance
        ' sees the file's contents.
        Inv = New myInvCfgCls(Me)
        Cnv = New myCnvCfgCls(Me)
        Pdf = New myPdfCfgCls(Me)
        Vlt = New myVltCfgCls(Me)
        Vwr = New myVwrCfgCls(Me)
        Job = New myJobCfgCls(Me)
        Bib = New myBiBoCfgCls(Me)

    End Sub
    Public ReadOnly Property FullXmlFileName As String
    ''' <summary>
    ''' Public view of _Dirty; set it after changing tables so that save() writes them.
    ''' </summary>
    Public Property Dirty As Boolean
        Get
            Return _Dirty
        End Get
        Set(value As Boolean)
            _Dirty = value
        End Set
    End Property

    Public Sub save()

        ' Unchanged configurations are never rewritten, so no backup file is produced either.
        If Not _Dirty Then Exit Sub

        Dim myFileInfo As New FileInfo(FullXmlFileName)
        ' A read-only file only triggers a message: nothing is written and the flag stays set.
        If myFileInfo.IsReadOnly = True Then
            MessageBox.Show("Config File Schreibgesch�tzt ! " & vbCrLf & vbCrLf & FullXmlFileName, "Speed up", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim nFileCount As Long
            ' Keeps one backup per save in the first free numbered slot. Example: with
            ' "app.speedupcfg.001" and ".002" present, the copy goes to "app.speedupcfg.003". When
            ' all 998 slots exist, no backup is made, but the write below still happens.
            For nFileCount = 1 To 998
                Dim cTempFile = Path.GetFileNameWithoutExtension(FullXmlFileName) & Path.GetExtension(FullXmlFileName) & "." & nFileCount.ToString("000")
                cTempFile = Path.Combine(Path.GetDirectoryName(FullXmlFileName), cTempFile)
                If Not File.Exists(cTempFile) Then
                    Try
                        ' A failed copy is ignored and the loop still ends, so a backup problem
                        ' never blocks saving.
                        File.Copy(FullXmlFileName, cTempFile)
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next

            ' WriteSchema stores the table structure inline, so column names and types survive the
            ' next ReadXml.
            _datSet.WriteXml(FullXmlFileName, XmlWriteMode.WriteSchema)
            ' Cleared only once written, so the changes of a read-only file wait for a later save().
            _Dirty = False
        End If

    End Sub
    ''' <summary>
    ''' Replaces all rows of an existing table with the entries of aWerte; columns are kept and
    ''' Dirty is not set. The type of the first entry picks the layout. A String puts every entry
    ''' into column 0. Anything else is indexed as an array, using the first entry's upper bound for
    ''' all rows, so every entry needs at least that many items and the table needs that many
    ''' columns.
    ''' </summary>
    Public Sub WriteXmlArray(ByVal cTable As String, ByVal aWerte As ArrayList)

        Dim i As Integer
        Dim j As Integer
        Dim nCountList As Integer

        'ADD Row to DataTable
        _datSet.Tables(cTable).Clear()
        nCountList = aWerte.Count - 1  'Anzahl der Eintr�ge
        For i = 0 To nCountList
            ' The rows were cleared above, so the new row lands at index i.
            Call _datSet.Tables(cTable).Rows.Add()
            If TypeOf (aWerte(0)) Is String Then
                _datSet.Tables(cTable).Rows(i)(0) = aWerte(i).ToString
            Else
                'UBOUND der ArrayList holen
                Dim nMaxInfo As Integer = UBound(aWerte(0))
                For j = 0 To nMaxInfo
                    _datSet.Tables(cTable).Rows(i)(j) = aWerte(i)(j).ToString
                Next

            End If

        Next

    End Sub
    ''' <summary>
    ''' Returns column 0 of every row with each "&gt;&gt;" removed. Convert.IsDBNull on a String is
    ''' always False, so the else branch runs for every row; a DBNull cell still yields "" there
    ''' because its ToString is empty.
    ''' </summary>
    Public Function ReadXmlArray1(ByVal cTable As String) As ArrayList

        Dim i As Integer
        Dim cString As String
        ReadXmlArray1 = New ArrayList
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(0).ToString) Then
                cString = ""
            Else
                cString = _datSet.Tables(cTable).Rows(i)(0).ToString.Replace(">>", "")
            End If
            ReadXmlArray1.Add(cString)
        Next

    End Function
    ''' <summary>
    ''' Returns the first column-0 value containing "&gt;&gt;", with the marker removed, or "" when
    ''' no row has one. Example: rows "A4", "&gt;&gt;A3", "&gt;&gt;Letter" give "A3".
    ''' </summary>
    Public Function ReadXmlDef(ByVal cTable As String) As String

        'Aus einer Columne das DEFAULT Element Lesen;  ">>" bedeutet Default

        Dim i As Integer
        Dim cString As String

        ReadXmlDef = ""
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(0).ToString) Then
                cString = ""
            Else
                If InStr(_datSet.Tables(cTable).Rows(i)(0).ToString, ">>") > 0 Then
                    ReadXmlDef = _datSet.Tables(cTable).Rows(i)(0).ToString.Replace(">>", "")
                    Exit For
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Tells whether cWert occurs in column 0, compared case-insensitively and ignoring "&gt;&gt;".
    ''' Example: "&gt;&gt;Pdf" matches "PDF".
    ''' </summary>
    Public Function ReadXmlCheck(ByVal cTable As String, ByVal cWert As String) As Boolean

        Dim i As Integer
        Dim cString As String

        ReadXmlCheck = False
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(0).ToString) Then
                ReadXmlCheck = False
            Else
                cString = _datSet.Tables(cTable).Rows(i)(0).ToString.Replace(">>", "")
                If cString.ToLower = cWert.ToLower Then
                    ReadXmlCheck = True
                    Exit For
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Same default search as the one-argument overload, converted with CBool. Example:
    ''' "&gt;&gt;True" gives True and "&gt;&gt;0" gives False; with no marked row, cDef stays "" and
    ''' CBool throws InvalidCastException.
    ''' </summary>
    Public Function ReadXmlDef(ByVal cTable As String, ByVal cText As String) As Boolean

        'Aus einer Columne das DEFAULT Element Lesen;  ">>" bedeutet Default

        Dim i As Integer
        Dim cString As String
        Dim cDef As String

        cDef = ""
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(0).ToString) Then
                cString = ""
            Else
                If InStr(_datSet.Tables(cTable).Rows(i)(0).ToString, ">>") > 0 Then
                    cDef = _datSet.Tables(cTable).Rows(i)(0).ToString.Replace(">>", "")
                    Exit For
                End If
            End If
        Next
        Return CBool(cDef)

    End Function

    ''' <summary>
    ''' Returns the first two columns of each row as a two-item String array, with DBNull mapped to
    ''' "". A missing table shows an error box and returns an empty list instead of throwing; a
    ''' table with fewer than two columns throws on Rows(i)(1).
    ''' </summary>
    Public Function ReadXmlArray2(ByVal cTable As String) As ArrayList

        Dim i As Integer
        Dim cSpeich As String
        Dim cScript As String

        If _datSet.Tables.Contains(cTable) = False Then
            MessageBox.Show("Tabelle : " & cTable & " nicht gefunden !", "ReadXmlArray3", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return New ArrayList
        End If

        ReadXmlArray2 = New ArrayList
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(0)) = False Then
                cSpeich = _datSet.Tables(cTable).Rows(i)(0).ToString
            Else
                cSpeich = ""
            End If
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(1)) = False Then
                cScript = _datSet.Tables(cTable).Rows(i)(1).ToString
            Else
                cScript = ""
            End If
            ReadXmlArray2.Add(New String() {cSpeich, cScript})
        Next

    End Function
    ''' <summary>
    ''' Three-column variant of ReadXmlArray2, with the same handling of a missing table.
    ''' </summary>
    Public Function ReadXmlArray3(ByVal cTable As String) As ArrayList

        Dim i As Integer
        Dim cSpeich As String
        Dim cScript As String
        Dim cMailDelay As String

        If _datSet.Tables.Contains(cTable) = False Then
            MessageBox.Show("Tabelle : " & cTable & " nicht gefunden !", "ReadXmlArray3", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return New ArrayList
        End If

        ReadXmlArray3 = New ArrayList
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(0)) = False Then
                cSpeich = _datSet.Tables(cTable).Rows(i)(0).ToString
            Else
                cSpeich = ""
            End If
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(1)) = False Then
                cScript = _datSet.Tables(cTable).Rows(i)(1).ToString
            Else
                cScript = ""
            End If
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(2)) = False Then
                cMailDelay = _datSet.Tables(cTable).Rows(i)(2).ToString
            Else
                cMailDelay = ""
            End If
            ReadXmlArray3.Add(New String() {cSpeich, cScript, cMailDelay})
        Next

    End Function

    ''' <summary>
    ''' Four-column variant: each row becomes {key, key2, key3, value}, with DBNull mapped to "".
    ''' </summary>
    Public Function ReadXmlArray4(ByVal cTable As String) As ArrayList

        Dim aTemp As New ArrayList

        If _datSet.Tables.Contains(cTable) = False Then
            MessageBox.Show("Tabelle : " & cTable & " nicht gefunden !", "ReadXmlArray4", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return New ArrayList
        End If

        ReadXmlArray4 = New ArrayList
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            'Datatable lesen und in Arraylist eintragen
            Dim cKey As String
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(0)) = False Then
                cKey = _datSet.Tables(cTable).Rows(i)(0).ToString
            Else
                cKey = ""
            End If
            Dim cKey2 As String
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(1)) = False Then
                cKey2 = _datSet.Tables(cTable).Rows(i)(1).ToString
            Else
                cKey2 = ""
            End If
            Dim cKey3 As String
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(2)) = False Then
                cKey3 = _datSet.Tables(cTable).Rows(i)(2).ToString
            Else
                cKey3 = ""
            End If
            Dim cValue As String
            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(3)) = False Then
                cValue = _datSet.Tables(cTable).Rows(i)(3).ToString
            Else
                cValue = ""
            End If
            ReadXmlArray4.Add(New String() {cKey, cKey2, cKey3, cValue})
        Next

    End Function

    ''' <summary>
    ''' Copies every column of every row into a new String array per row, with DBNull mapped to "".
    ''' Unlike ReadXmlArray2 to 4, this method has no table check, so a missing table raises an
    ''' exception.
    ''' </summary>
    Public Function ReadXmlArray(ByVal cTable As String) As ArrayList

        Dim j As Integer
        Dim aTemp As String()

        ReadXmlArray = New ArrayList
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            ' A fresh array per row is needed because the list stores references; reusing one
            ' array would leave every entry pointing at the last row.
            ReDim aTemp(_datSet.Tables(cTable).Columns.Count - 1)
            For j = 0 To _datSet.Tables(cTable).Columns.Count - 1
                'Datatable lesen und in Arraylist eintragen
                If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i)(j)) = False Then
                    aTemp(j) = _datSet.Tables(cTable).Rows(i)(j).ToString
                Else
                    aTemp(j) = ""
                End If
            Next
            'Als Array einf�gen
            ReadXmlArray.Add(aTemp)
        Next

    End Function
    ''' <summary>
    ''' Returns the first cell of the first row; an empty table throws because Rows(0) does not
    ''' exist.
    ''' </summary>
    Public Function ReadXmLstring(ByVal cTable As String) As String

        If Convert.IsDBNull(_datSet.Tables(cTable).Rows(0).Item(0).ToString) = False Then
            ReadXmLstring = _datSet.Tables(cTable).Rows(0).Item(0).ToString
        Else
            ReadXmLstring = ""
        End If

    End Function

    ''' <summary>
    ''' Adds an empty table with no columns only when the name is new; always returns True.
    ''' </summary>
    Function Cfg_Table_Add(ByVal cTable As String) As Boolean

        Cfg_Table_Add = True
        If _datSet.Tables.Contains(cTable) = True Then
            Cfg_Table_Add = True
        Else
            _datSet.Tables.Add(cTable)
        End If

    End Function
    ''' <summary>
    ''' Clears rows and columns, then removes the table. The table must exist, because
    ''' Tables(cTable) yields Nothing otherwise.
    ''' </summary>
    Function Cfg_Table_Del(ByVal cTable As String) As Boolean

        Cfg_Table_Del = True
        With _datSet.Tables(cTable)
            .Clear()
            .Columns.Clear()
        End With
        _datSet.Tables.Remove(cTable)

    End Function
    ''' <summary>
    ''' The type is looked up as "System." plus cColType, so "String" gives System.String; always
    ''' returns True.
    ''' </summary>
    Function AddColumn(ByVal cTable As String, ByVal cName As String, ByVal cColType As String) As Boolean

        AddColumn = True
        With _datSet.Tables(cTable)
            .Columns.Add(cName, Type.GetType("System." & cColType))
        End With

    End Function
    ''' <summary>
    ''' Lists table names: an empty filter returns all of them, otherwise a case-insensitive prefix
    ''' match applies. Example: "job" matches "JOB_Daily" and "Jobs".
    ''' </summary>
    Function Cfg_Tables_Get(Optional ByVal cTable As String = "") As ArrayList

        Cfg_Tables_Get = New ArrayList

        For Each oItem As DataTable In _datSet.Tables
            If cTable.Length = 0 Then
                'alle Tabellen
                Cfg_Tables_Get.Add(oItem.TableName)
            Else
                If oItem.TableName.ToString.ToUpper.StartsWith(cTable.ToUpper) Then
                    Cfg_Tables_Get.Add(oItem.TableName)
                End If
            End If
        Next

    End Function
    Public Function Cfg_Table_Chk(ByVal cTable As String) As Boolean

        Cfg_Table_Chk = _datSet.Tables.Contains(cTable)

    End Function

    ''' <summary>
    ''' Looks up cText in column 0, case-insensitively, and returns column nCol of the first
    ''' matching row; when nothing matches, cText itself comes back. Example: row {"pdf", "Acrobat",
    ''' "x"} with cText "PDF" gives "Acrobat", or "x" for nCol 2.
    ''' </summary>
    Public Function GetSecondValue(ByVal cTable As String, ByVal cText As String, Optional ByVal nCol As Integer = 1) As String
        Dim cResult As String = cText
        Dim aTemp As New ArrayList
        Dim ii As Integer
        Dim jj As Integer
        Dim aTempRow As String()
        For ii = 0 To _datSet.Tables(cTable).Rows.Count - 1
            ReDim aTempRow(_datSet.Tables(cTable).Columns.Count - 1)
            For jj = 0 To _datSet.Tables(cTable).Columns.Count - 1
                'Datatable lesen und in Arraylist eintragen
                If Convert.IsDBNull(_datSet.Tables(cTable).Rows(ii)(jj)) = False Then
                    aTempRow(jj) = _datSet.Tables(cTable).Rows(ii)(jj).ToString
                Else
                    aTempRow(jj) = ""
                End If
            Next
            'Als Array einf�gen
            aTemp.Add(aTempRow)
        Next

        Dim zz As String = ""
        Dim bfound As Boolean = False

        For Each arow As String() In aTemp
            If arow(0).ToUpper = cText.ToUpper Then
                zz = arow(nCol)
                bfound = True
                Exit For
            End If
        Next

        If bfound Then
            cResult = zz
        End If

        Return cResult

    End Function
    ''' <summary>
    ''' Creates a placeholder table only when it is absent: nColumns String columns named COL0
    ''' onward, filled with eight rows. Example for "Tab" with two columns: {"...", "..."}, then
    ''' {"Tab - 0 / 0", "Tab - 0 / 1"} through {"Tab - 5 / 0", "Tab - 5 / 1"}, then {"uvam...",
    ''' "uvam..."}. Dirty is not set.
    ''' </summary>
    Public Sub Cfg_Table_Create(ByVal cTabelle As String, ByVal nColumns As Integer)
        If Cfg_Table_Chk(cTabelle) = False Then
            Cfg_Table_Add(cTabelle)
            Dim ii As Integer
            For ii = 0 To nColumns - 1
                AddColumn(cTabelle, "COL" & ii.ToString, "String")
            Next
            Dim aTodo As New ArrayList
            Dim aCol00(nColumns - 1) As String
            Dim aColxx(nColumns - 1) As String
            Dim jj As Integer
            For ii = 0 To nColumns - 1
                'First Row
                aCol00(ii) = "..."
            Next
            aTodo.Add(aCol00)
            For jj = 0 To 5
                ' Declared inside the loop so each of the six middle rows gets its own array.
                Dim aColxx01(nColumns - 1) As String
                For ii = 0 To nColumns - 1
                    'start first scripts
                    aColxx01(ii) = cTabelle & " - " & jj.ToString & " / " & ii.ToString
                Next
                aTodo.Add(aColxx01)
            Next
            For ii = 0 To nColumns - 1
                'Last Row
                aColxx(ii) = "uvam..."
            Next
            aTodo.Add(aColxx)

            ' The entries are String arrays, so WriteXmlArray takes its array branch and each
            ' element fills one column.
            WriteXmlArray(cTabelle, aTodo)

        End If
    End Sub
    ''' <summary>
    ''' Writes column 0 of the table, with "&gt;&gt;" markers stripped by ReadXmlArray1, one value
    ''' per line to cIniFile, then opens the file in Notepad.
    ''' </summary>
    Sub Ini_Export(ByVal cTabelle As String, ByVal cIniFile As String)
        Dim aLines As ArrayList = ReadXmlArray1(cTabelle)
        Dim iniContent(0 To aLines.Count - 1) As String
        For i As Long = 0 To aLines.Count - 1
            iniContent(i) = CStr(aLines(i))
        Next
        IO.File.WriteAllLines(cIniFile, iniContent)
        Process.Start("notepad.exe", cIniFile)
    End Sub
    ''' <summary>
    ''' Replaces the table with the file's lines, one row each in a single column COL1, and marks
    ''' the configuration dirty. Lines are stored unchanged, so a "&gt;&gt;" in the file marks the
    ''' default that ReadXmlDef reads.
    ''' </summary>
    Sub Ini_Import(ByVal cTabelle As String, ByVal cIniFile As String)
        Dim content() As String = IO.File.ReadAllLines(cIniFile)
        Dim aLines As New ArrayList
        For Each cline As String In content
            aLines.Add(cline)
        Next
        _Dirty = True
        ' Deleting first drops any old columns, so the rebuilt table has exactly the one column
        ' that the string branch of WriteXmlArray fills.
        If Cfg_Table_Chk(cTabelle) = True Then Cfg_Table_Del(cTabelle)
        Cfg_Table_Add(cTabelle)
        AddColumn(cTabelle, "COL1", "String")
        WriteXmlArray(cTabelle, aLines)

    End Sub

    ''' <summary>
    ''' Writes the same content as Ini_Export to a new GUID-named .INI file in the temp folder and
    ''' returns its full path; the file is not deleted here.
    ''' </summary>
    Public Function Ini_File(ByVal cTabelle As String) As String
        Dim aLines As ArrayList = ReadXmlArray1(cTabelle)
        Dim iniContent(0 To aLines.Count - 1) As String
        For i As Long = 0 To aLines.Count - 1
            iniContent(i) = CStr(aLines(i))
        Next
        Dim cTempPath As String
        Dim cTempFile As String
        cTempPath = Path.GetTempPath
        cTempFile = System.Guid.NewGuid.ToString & ".INI"
        IO.File.WriteAllLines(Path.Combine(cTempPath, cTempFile), iniContent)
        Ini_File = Path.Combine(cTempPath, cTempFile)
    End Function

End Class
End Namespace
