' Loads an XML configuration file into an in-memory DataSet, lets callers read, create and rewrite
' its tables as lists of string rows, and writes the whole DataSet back to the same path. Each
' constructor resolves a file path, stores it and fills the DataSet from it. Every read and edit
' after that works on the in-memory copy only, so changes reach disk only through SaveXml. A row
' whose first column contains ">>" marks a table's default value. Tables can also be exported to,
' or replaced from, plain text files with one value per line.
Imports System.Xml

Namespace myLib
Public Class xmlEditHelper

    ''' <summary>
    ''' Path the DataSet was loaded from; SaveXml writes back to it and Cfg_Table_Create falls back
    ''' to it.
    ''' </summary>
    Dim _cPath As String
    ''' <summary>
    ''' Reader used only while a constructor loads the file; it is closed straight after.
    ''' </summary>
    Dim _xmlFile As XmlReader

    ''' <summary>
    ''' In-memory copy of every table in the file; all read and write methods act on it.
    ''' </summary>
    Dim _datSet As New DataSet

    Public Sub New()
        ' The config path is derived from the running executable. For example, "C:\App\Tool.EXE"
        ' is lowercased and gets ".SpeedUpCfg", and the second ToLower then yields
        ' "c:\app\tool.speedupcfg".
        Dim cFormConfigFullFileName = System.Windows.Forms.Application.ExecutablePath
        cFormConfigFullFileName = cFormConfigFullFileName.ToLower.Replace(".exe", ".SpeedUpCfg")
        cFormConfigFullFileName = cFormConfigFullFileName.ToLower.Replace(".dll", ".SpeedUpCfg")
        If Not System.IO.File.Exists(cFormConfigFullFileName) Then
            ' The message only informs the user; loading is still attempted on the derived path.
            MessageBox.Show("SpeedUpCfg File not found ! " & vbCrLf & vbCrLf & cFormConfigFullFileName)
        End If

        _cPath = cFormConfigFullFileName
        _xmlFile = XmlReader.Create(_cPath, New XmlReaderSettings())
        ' Finally closes the reader even when ReadXml throws on malformed content.
        Try
            _datSet.ReadXml(_xmlFile)
        Finally
            _xmlFile.Close()
        End Try
    End Sub

    Public Sub New(cFormConfigFullFileName As String)

        If Not System.IO.File.Exists(cFormConfigFullFileName) Then
            MessageBox.Show("Config XML File not found ! " & vbCrLf & vbCrLf & cFormConfigFullFileName)
        End If

        _cPath = cFormConfigFullFileName
        _xmlFile = XmlReader.Create(_cPath, New XmlReaderSettings())
        _datSet.ReadXml(_xmlFile)
        _xmlFile.Close()
    End Sub

    ''' <summary>
    ''' With lCreate set, a missing file is first created as a skeleton, so loading cannot fail for
    ''' lack of a file. Without it, a missing file only triggers a message.
    ''' </summary>
    Public Sub New(ByVal _cAddInCfgFile As String, Optional lCreate As Boolean = False)

        If lCreate = False Then
            If Not System.IO.File.Exists(_cAddInCfgFile) Then
                MessageBox.Show("Config XML File not found ! " & vbCrLf & vbCrLf & _cAddInCfgFile)
            End If
        Else
            If Not System.IO.File.Exists(_cAddInCfgFile) Then
                ' Create a file to write to.

                Dim _EmptyXML As String
                ' Schema-only document declaring one table, LEERE_CFG, with a single optional
                ' string column COL1. ReadXml restores that table from it with no rows.
                _EmptyXML = "<?xml version=""1.0"" standalone=""yes""?>" & vbCrLf &
                            "<NewDataSet>" & vbCrLf &
                            "  <xs:schema id=""NewDataSet"" xmlns="""" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata"">" & vbCrLf &
                            "    <xs:element name=""NewDataSet"" msdata:IsDataSet=""true"" msdata:UseCurrentLocale=""true"">" & vbCrLf &
                            "      <xs:complexType>" & vbCrLf &
                            "        <xs:choice minOccurs=""0"" maxOccurs=""unbounded"">" & vbCrLf &
                            "          <xs:element name=""LEERE_CFG"">" & vbCrLf &
                            "            <xs:complexType>" & vbCrLf &
                            "              <xs:sequence>" & vbCrLf &
                            "                <xs:element name=""COL1"" type=""xs:string"" minOccurs=""0"" />" & vbCrLf &
                            "              </xs:sequence>" & vbCrLf &
                            "            </xs:complexType>" & vbCrLf &
                            "          </xs:element>" & vbCrLf &
                            "        </xs:choice>" & vbCrLf &
                            "      </xs:complexType>" & vbCrLf &
                            "    </xs:element>" & vbCrLf &
                            "  </xs:schema>" & vbCrLf &
                            "</NewDataSet>"

                ' Append mode creates the file because it does not exist at this point.
                Dim objWriter As New System.IO.StreamWriter(_cAddInCfgFile, True)
                objWriter.WriteLine(_EmptyXML)
                objWriter.Close()
            End If

        End If

        _cPath = _cAddInCfgFile
        _xmlFile = XmlReader.Create(_cPath, New XmlReaderSettings())
        _datSet.ReadXml(_xmlFile)
        _xmlFile.Close()
    End Sub


    Public Sub SaveXml()
        ' The schema is written inline so a later ReadXml can rebuild every table and its columns,
        ' including tables that have no rows.
        _datSet.WriteXml(_cPath, XmlWriteMode.WriteSchema)
    End Sub

    Public Property SpeedUpCfg As String
        Get
            SpeedUpCfg = _cPath
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' Replaces all rows of an existing table. If the first element is a String, every element
    ''' fills column 0 of its own row. Otherwise every element is taken as an array, and as many
    ''' columns as the first element has are copied through late binding. For example,
    ''' {{"a","b"},{"c","d"}} gives two rows of two columns.
    ''' </summary>
    Public Sub WriteXmlArray(cTable As String, aWerte As ArrayList)

        _datSet.Tables(cTable).Clear()
        Dim i, l As Integer

        For i = 0 To aWerte.Count - 1
            ' Because the table was cleared, the row just added is at index i.
            _datSet.Tables(cTable).Rows.Add()
            If TypeOf aWerte(0) Is String Then
                _datSet.Tables(cTable).Rows(i).Item(0) = aWerte(i).ToString
            Else

                ' The column count comes from the first element alone, so shorter later elements
                ' cannot supply every column.
                For l = 0 To UBound(aWerte(0))
                    _datSet.Tables(cTable).Rows(i).Item(l) = aWerte(i)(l).ToString()
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the first column of each row with every "&gt;&gt;" marker removed. A missing table
    ''' is created with one string column and saved, so it comes back empty.
    ''' </summary>
    Public Function ReadXmlArray1(cTable As String) As ArrayList
        If Cfg_Table_Chk(cTable) = False Then
            Cfg_Table_Add(cTable)
            AddColumn(cTable, "COL01", "String")
            SaveXml()
        End If

        Dim aList As New ArrayList
        Dim sValue1 As String
        Dim i As Integer

        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(0).ToString) Then
                sValue1 = ""
            Else
                sValue1 = _datSet.Tables(cTable).Rows(i).Item(0).ToString.Replace(">>", "")
            End If

            aList.Add(sValue1)
        Next

        Return aList

    End Function

    ''' <summary>
    ''' Returns the first value containing "&gt;&gt;", without the marker. For rows "A",
    ''' "&gt;&gt;B", "&gt;&gt;C" the result is "B". It returns an empty string when no row is
    ''' marked, and "-" when the table does not exist.
    ''' </summary>
    Public Function ReadXmlDef(cTable As String) As String
        If Cfg_Table_Chk(cTable) = True Then
            Dim sValue1 As String
            Dim i As Integer

            sValue1 = ""
            For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

                If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(0).ToString) Then
                    sValue1 = ""
                Else
                    If InStr(_datSet.Tables(cTable).Rows(i).Item(0).ToString, ">>") > 0 Then
                        sValue1 = _datSet.Tables(cTable).Rows(i).Item(0).ToString.Replace(">>", "")
                        Exit For
                    End If
                End If
            Next

            Return sValue1

        Else
            Return "-"

        End If
    End Function

    ''' <summary>
    ''' Case-insensitive membership test on the first column, ignoring "&gt;&gt;" markers. For
    ''' example, cWert "abc" matches a row "&gt;&gt;ABC". The table must exist.
    ''' </summary>
    Public Function ReadXmlCheck(cTable As String, cWert As String) As Boolean

        Dim bCheck As Boolean = False
        Dim sValue1 As String
        Dim i As Integer


        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(0).ToString) Then
                bCheck = False
            Else
                sValue1 = _datSet.Tables(cTable).Rows(i).Item(0).ToString.Replace(">>", "")
                If sValue1.ToLower = cWert.ToLower Then
                    bCheck = True
                    Exit For
                End If
            End If
        Next


        Return bCheck

    End Function

    ''' <summary>
    ''' Same search as the one-argument ReadXmlDef but without the existence check. cText is not
    ''' used, and the found string is what gets returned for the Boolean result.
    ''' </summary>
    Public Function ReadXmlDef(cTable As String, cText As String) As Boolean

        Dim sValue1 As String
        Dim i As Integer

        sValue1 = ""
        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(0).ToString) Then
                sValue1 = ""
            Else
                If InStr(_datSet.Tables(cTable).Rows(i).Item(0).ToString, ">>") > 0 Then
                    sValue1 = _datSet.Tables(cTable).Rows(i).Item(0).ToString.Replace(">>", "")
                    Exit For
                End If
            End If
        Next

        Return sValue1

    End Function

    ''' <summary>
    ''' Returns each row as a two-element string array, with markers left in place. A missing table
    ''' is first created with two string columns and saved.
    ''' </summary>
    Public Function ReadXmlArray2(cTable As String) As ArrayList
        If Cfg_Table_Chk(cTable) = False Then
            Cfg_Table_Add(cTable)
            AddColumn(cTable, "COL01", "String")
            AddColumn(cTable, "COL02", "String")
            SaveXml()
        End If

        Dim aList As New ArrayList

        Dim sValue1 As String
        Dim sValue2 As String
        Dim i As Integer

        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(0).ToString) Then
                sValue1 = ""
            Else
                sValue1 = _datSet.Tables(cTable).Rows(i).Item(0).ToString
            End If

            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(1).ToString) Then
                sValue2 = ""
            Else
                sValue2 = _datSet.Tables(cTable).Rows(i).Item(1).ToString
            End If

            aList.Add(New String() {sValue1, sValue2})
        Next

        Return aList

    End Function

    ''' <summary>
    ''' Like ReadXmlArray2, but with three columns per row and three columns created for a missing
    ''' table.
    ''' </summary>
    Public Function ReadXmlArray3(cTable As String) As ArrayList

        If Cfg_Table_Chk(cTable) = False Then
            Cfg_Table_Add(cTable)
            AddColumn(cTable, "COL01", "String")
            AddColumn(cTable, "COL02", "String")
            AddColumn(cTable, "COL03", "String")
            SaveXml()

        End If

        Dim aList As New ArrayList

        Dim sValue1 As String
        Dim sValue2 As String
        Dim sValue3 As String
        Dim i As Integer


        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(0).ToString) Then
                sValue1 = ""
            Else
                sValue1 = _datSet.Tables(cTable).Rows(i).Item(0).ToString
            End If

            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(1).ToString) Then
                sValue2 = ""
            Else
                sValue2 = _datSet.Tables(cTable).Rows(i).Item(1).ToString
            End If


            If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(2).ToString) Then
                sValue3 = ""
            Else
                sValue3 = _datSet.Tables(cTable).Rows(i).Item(2).ToString
            End If

            aList.Add(New String() {sValue1, sValue2, sValue3})
        Next

        Return aList

    End Function

    ''' <summary>
    ''' Like ReadXmlArray3, but with four columns. Values go straight through ToString, with no
    ''' separate empty-value branch.
    ''' </summary>
    Public Function ReadXmlArray4(cTable As String) As ArrayList

        If Cfg_Table_Chk(cTable) = False Then
            Cfg_Table_Add(cTable)
            AddColumn(cTable, "COL01", "String")
            AddColumn(cTable, "COL02", "String")
            AddColumn(cTable, "COL03", "String")
            AddColumn(cTable, "COL04", "String")
            SaveXml()

        End If

        Dim aList As ArrayList

        Dim i As Integer
        Dim sValue1 As String
        Dim sValue2 As String
        Dim sValue3 As String
        Dim sValue4 As String

        aList = New ArrayList

        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1
            sValue1 = _datSet.Tables(cTable).Rows(i).Item(0).ToString
            sValue2 = _datSet.Tables(cTable).Rows(i).Item(1).ToString
            sValue3 = _datSet.Tables(cTable).Rows(i).Item(2).ToString
            sValue4 = _datSet.Tables(cTable).Rows(i).Item(3).ToString

            aList.Add(New String() {sValue1, sValue2, sValue3, sValue4})
        Next

        Return aList

    End Function

    ''' <summary>
    ''' Generic reader that returns one string array per row, sized to the table's current column
    ''' count, with DBNull cells as empty strings. The table must exist.
    ''' </summary>
    Public Function ReadXmlArray(cTable As String) As ArrayList

        Dim aList As New ArrayList

        Dim aBez() As String
        Dim i, l As Integer

        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

            ' ReDim inside the loop gives each row a fresh array; the list keeps references, so
            ' reusing one array would make every entry show the last row.
            ReDim aBez(_datSet.Tables(cTable).Columns.Count - 1)

            For l = 0 To _datSet.Tables(cTable).Columns.Count - 1
                If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(l)) Then
                    aBez(l) = ""
                Else
                    aBez(l) = _datSet.Tables(cTable).Rows(i).Item(l).ToString
                End If
            Next
            aList.Add(aBez)
        Next

        Return aList
    End Function

    ''' <summary>
    ''' Returns column 0 of the first row, so the table must exist and have at least one row.
    ''' </summary>
    Public Function ReadXmLstring(cTable As String) As String

        If Convert.IsDBNull(_datSet.Tables(cTable).Rows(0).Item(0).ToString) Then
            ReadXmLstring = ""
        Else
            ReadXmLstring = _datSet.Tables(cTable).Rows(0).Item(0).ToString
        End If

    End Function


    ''' <summary>
    ''' Always returns True. An existing table is left untouched; a new one starts with no columns,
    ''' so AddColumn must follow before rows are written.
    ''' </summary>
    Public Function Cfg_Table_Add(cTable As String) As Boolean
        Cfg_Table_Add = True

        If _datSet.Tables.Contains(cTable) = True Then
            Cfg_Table_Add = True
        Else
            _datSet.Tables.Add(cTable)
        End If

    End Function

    ''' <summary>
    ''' Clears rows and columns, then removes the table. The table must exist, and the change stays
    ''' in memory until SaveXml.
    ''' </summary>
    Public Function Cfg_Table_Del(cTable As String) As Boolean
        Cfg_Table_Del = True

        Dim oDataTable As DataTable
        oDataTable = _datSet.Tables(cTable)
        oDataTable.Clear()
        oDataTable.Columns.Clear()

        _datSet.Tables.Remove(cTable)
    End Function

    Public Function AddColumn(cTable As String, cName As String, cColType As String) As Boolean
        AddColumn = True

        Dim oDataTable As DataTable
        oDataTable = _datSet.Tables(cTable)
        ' The type is resolved as "System." plus the given name, so "String" becomes
        ' System.String. Only a type name under the System namespace fits this lookup.
        oDataTable.Columns.Add(cName, System.Type.GetType("System." & cColType))

    End Function

    ''' <summary>
    ''' Lists table names. An empty filter returns all of them; otherwise the filter is a
    ''' case-insensitive prefix, so "ab" matches "ABC_1".
    ''' </summary>
    Public Function Cfg_Tables_Get(Optional cTable As String = "") As ArrayList

        Cfg_Tables_Get = New ArrayList

        For Each dt As DataTable In _datSet.Tables
            If cTable.Length = 0 Then
                Cfg_Tables_Get.Add(dt.TableName)
            Else
                If dt.TableName.ToString.ToUpper.StartsWith(cTable.ToUpper) Then
                    Cfg_Tables_Get.Add(dt.TableName)
                End If
            End If
        Next

    End Function

    Public Function Cfg_Table_Chk(cTable As String) As Boolean
        Cfg_Table_Chk = _datSet.Tables.Contains(cTable)
    End Function

    ''' <summary>
    ''' Finds the first row whose column 0 equals cText ignoring case and returns its column nCol.
    ''' With row {"Key","Val"}, cText "KEY" returns "Val". If no row matches, cText itself is
    ''' returned.
    ''' </summary>
    Public Function GetSecondValue(cTable As String, cText As String, Optional nCol As Int32 = 1) As String

        GetSecondValue = cText

        Dim aList As New ArrayList

        Dim aBez(), aRecord() As String
        Dim i, l As Integer

        Dim cResult = ""
        Dim lFound = False

        For i = 0 To _datSet.Tables(cTable).Rows.Count - 1

            ReDim aBez(_datSet.Tables(cTable).Columns.Count - 1)

            For l = 0 To _datSet.Tables(cTable).Columns.Count - 1
                If Convert.IsDBNull(_datSet.Tables(cTable).Rows(i).Item(l)) Then
                    aBez(l) = ""
                Else
                    aBez(l) = _datSet.Tables(cTable).Rows(i).Item(l).ToString
                End If
            Next
            aList.Add(aBez)
        Next

        For Each aRecord In aList
            If aRecord(0).ToUpper = cText.ToUpper Then
                cResult = aRecord(nCol)
                lFound = True
                Exit For
            End If
        Next

        If lFound = True Then GetSecondValue = cResult
    End Function

    ''' <summary>
    ''' Adds a sample table to the file unless it already exists. The work is done on a second
    ''' helper loaded from cCfgFile, which defaults to this instance's path, and that helper saves,
    ''' so this instance's DataSet does not see the new table.
    ''' </summary>
    Public Sub Cfg_Table_Create(cTabelle As String, Optional nCol As Int32 = 1, Optional cCfgFile As String = "")

        Dim aSubBez(), aSubEmpty() As String

        If cCfgFile.Length = 0 Then cCfgFile = _cPath

        Dim xml = New xmlEditHelper(cCfgFile)

        If xml.Cfg_Table_Chk(cTabelle) = False Then

            Dim i As Integer

            xml.Cfg_Table_Add(cTabelle)

            For i = 0 To nCol - 1
                ' Columns are named COL0 to COL{nCol-1}, unlike the COL01-style names used by the
                ' ReadXmlArray methods.
                xml.AddColumn(cTabelle, "COL" & i.ToString, "String")
            Next

            Dim x, y As Integer
            Dim aRecord As New ArrayList

            ' The first row is "..." in every column.
            ReDim aSubBez(nCol - 1)
            ReDim aSubEmpty(nCol - 1)
            For y = 0 To nCol - 1
                aSubBez(y) = "..."
            Next
            aRecord.Add(aSubBez)

            ' Six sample rows follow. For table "T" with nCol 2, row x=0 holds "T - 0 / 0" and "T
            ' - 0 / 1".
            For x = 0 To 5
                ReDim aSubBez(nCol - 1)
                For y = 0 To nCol - 1
                    aSubBez(y) = cTabelle & " - " & x.ToString & " / " & y.ToString()
                Next
                aRecord.Add(aSubBez)
            Next

            ' A final "uvam..." row makes eight rows in total.
            For y = 0 To nCol - 1
                aSubEmpty(y) = "uvam..."
            Next
            aRecord.Add(aSubEmpty)

            xml.WriteXmlArray(cTabelle, aRecord)
            xml.SaveXml()

        End If

    End Sub

    ''' <summary>
    ''' Writes the table's first-column values, markers stripped, one per line, then opens the file
    ''' in Notepad. A missing table is created first by ReadXmlArray1.
    ''' </summary>
    Public Sub Ini_Export(cTabelle As String, cIniFile As String)

        Dim aList = ReadXmlArray1(cTabelle)

        Dim cArray(aList.Count() - 1) As String
        For x As Int64 = 0 To aList.Count() - 1
            cArray(x) = aList(x)
        Next

        System.IO.File.WriteAllLines(cIniFile, cArray)

        Process.Start("notepad.exe", cIniFile)

    End Sub

    ''' <summary>
    ''' Replaces the table with a single column COL1 holding one row per line of the text file, then
    ''' saves. The table must already exist, because Cfg_Table_Del runs before it is re-added.
    ''' </summary>
    Public Sub Ini_Import(cTabelle As String, cIniFile As String)

        Dim cInhalt() = System.IO.File.ReadAllLines(cIniFile)

        Dim aList As New ArrayList

        For Each zei In cInhalt
            aList.Add(zei)
        Next

        Cfg_Table_Del(cTabelle)
        Cfg_Table_Add(cTabelle)
        AddColumn(cTabelle, "COL1", "String")
        WriteXmlArray(cTabelle, aList)

        SaveXml()

    End Sub

    ''' <summary>
    ''' Writes the same lines as Ini_Export to a new file in the temp folder, named with a fresh
    ''' GUID and ".INI", and returns its full path. The file is left for the caller to remove.
    ''' </summary>
    Public Function Ini_File(cTabelle As String) As String

        Dim aList = ReadXmlArray1(cTabelle)

        Dim cArray(aList.Count() - 1) As String
        For x As Int64 = 0 To aList.Count() - 1
            cArray(x) = aList(x)
        Next

        Dim cTempPath = System.IO.Path.GetTempPath
        Dim cFile = System.Guid.NewGuid.ToString & ".INI"

        System.IO.File.WriteAllLines(System.IO.Path.Combine(cTempPath, cFile), cArray)

        Return System.IO.Path.Combine(cTempPath, cFile)

    End Function


End Class
End Namespace
