' Reads, edits and writes INI-style text files by parsing them into an in-memory list of sections,
' each holding an ordered list of keys and comment lines. Loading hands the file text to the
' Contents setter, which parses it into Sections. Saving writes out the Contents getter's text,
' which is rebuilt from Sections, so every edit in between works on that list. Lookups match names
' case-insensitively and throw sectionNotFoundException or KeyNotFoundException when nothing
' matches. Overloads that take a file name load a fresh INIFile from that file, act on it and save
' it back, leaving the calling instance unchanged.
Namespace myLib

Public Class cls_INI


#Region "INIFile Class"

#Region "Class Declaration"

    ''' <summary>
    ''' Holds the parsed file as Sections, in file order. A section whose Name is Nothing stands for
    ''' keys that appear before any header line and is written without a header.
    ''' </summary>
    Public Class INIFile

#Region "Fields"

        ''' <summary>
        ''' These four characters drive both parsing and writing, so changing them after loading but
        ''' before saving makes the saved file use the new characters.
        ''' </summary>
        Public SectionOpenChar As Char = "["
        Public SectionCloseChar As Char = "]"
        Public NameValueDelimChar As Char = "="
        Public CommentChar As Char = ";"

        ''' <summary>
        ''' Remembered by LoadFile and SaveFile so the parameterless overloads can reuse the last
        ''' file; it is Nothing until one of them receives a file.
        ''' </summary>
        Public cFile As System.IO.FileInfo

        Public Sections As New List(Of section)

#End Region
#Region "Construction"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Loads at once. A Nothing argument falls back to the still unset field and ends in
        ''' FileNotSpecifiedException.
        ''' </summary>
        Public Sub New(ByVal cFile As System.IO.FileInfo)
            LoadFile(cFile)
        End Sub


        Public Sub New(ByVal cFileName As String)
            LoadFile(cFileName)
        End Sub

#End Region

#End Region
#Region "Methods"
#Region "File IO"

        Public Sub LoadFile()
            If cFile Is Nothing Then Throw New FileNotSpecifiedException
            LoadFile(cFile)
        End Sub


        ''' <summary>
        ''' An empty or Nothing name falls back to the file already stored in cFile.
        ''' </summary>
        Public Sub LoadFile(ByVal cFileName As String)
            If String.IsNullOrEmpty(cFileName) Then
                LoadFile()
            Else
                LoadFile(New System.IO.FileInfo(cFileName))
            End If
        End Sub


        Public Sub LoadFile(ByVal cFile As System.IO.FileInfo)

            If cFile Is Nothing Then
                LoadFile()
                Return
            End If

            Me.cFile = cFile

            Dim fileContents As String

            ' OpenText reads the file as UTF-8. The whole text then goes to the Contents setter,
            ' which discards any sections held before and parses the new ones.
            Using sr As IO.StreamReader = cFile.OpenText
                fileContents = sr.ReadToEnd
                sr.Close()
            End Using
            Me.Contents = fileContents

        End Sub


        Public Sub SaveFile()
            If cFile Is Nothing Then Throw New FileNotSpecifiedException
            SaveFile(cFile)
        End Sub


        Public Sub SaveFile(ByVal cFileName As String)
            If String.IsNullOrEmpty(cFileName) Then
                SaveFile()
            Else
                SaveFile(New System.IO.FileInfo(cFileName))
            End If
        End Sub


        Public Sub SaveFile(ByVal cFile As System.IO.FileInfo)
            If cFile Is Nothing Then
                SaveFile()
                Return
            End If

            Me.cFile = cFile
            ' CreateText creates the file or overwrites it entirely. The text written is rebuilt
            ' from Sections, so blank lines from the loaded file are not reproduced.
            Using sw As IO.StreamWriter = cFile.CreateText
                sw.Write(Me.Contents)
                sw.Flush()
                sw.Close()
            End Using

        End Sub

#End Region

#Region "Searches"


        ''' <summary>
        ''' Compares names through ToLower and returns the first match, so when names are duplicated
        ''' only the earliest section is found; passing Nothing finds the first nameless section. A
        ''' miss throws rather than returning Nothing.
        ''' </summary>
        Public Function FindSection(ByVal cSectionName As String) As section

            For Each sect As section In Me.Sections
                If sect.Name Is Nothing Then
                    If cSectionName Is Nothing Then Return sect
                Else
                    If cSectionName IsNot Nothing AndAlso sect.Name.ToLower = cSectionName.ToLower Then Return sect
                End If
            Next
            Throw New sectionNotFoundException(cSectionName)

        End Function

        ''' <summary>
        ''' Both lookups throw on a miss: FindSection raises sectionNotFoundException and
        ''' section.FindKey raises KeyNotFoundException.
        ''' </summary>
        Public Function FindKey(ByVal cSectionName As String, ByVal cKeyName As String) As Key
            Dim sect As section = FindSection(cSectionName)

            If Not sect Is Nothing Then
                Return sect.FindKey(cKeyName)
            Else
                Return Nothing
            End If
        End Function


        Public Function GetValue(ByVal cSectionName As String, ByVal cKeyName As String) As String
            Dim myKey As Key

            myKey = FindKey(cSectionName, cKeyName)

            If Not myKey Is Nothing Then
                Return myKey.Value
            Else
                Return Nothing
            End If

        End Function
        ''' <param name="cFileName">Used for Quickly Reading... this will open, read, close file.</param>
        Public Function GetValue(ByVal cSectionName As String, ByVal cKeyName As String, ByVal cFileName As String) As String

            ' Reads the file into a separate instance, so this instance's Sections and cFile stay
            ' as they were.
            Dim myFile As INIFile
            myFile = New INIFile(cFileName)

            Return myFile.GetValue(cSectionName, cKeyName)

        End Function


#End Region

#Region "SetValue"

        ''' <remarks>If the cSection or cKey cannot be found, it will be created.</remarks>
        Public Sub SetValue(ByVal cSectionName As String, ByVal cKeyName As String, ByVal value As String)

            Dim sect As section
            Dim myKey As Key

            ' Rejects an empty key name before any section is created.
            If String.IsNullOrEmpty(cKeyName) Then Throw New KeyNotFoundException(Nothing)

            ' A missing section is appended at the end of Sections. With cSectionName Nothing,
            ' this puts a nameless section after the named ones.
            Try
                sect = FindSection(cSectionName)
            Catch ex As sectionNotFoundException
                sect = New section(cSectionName)
                Me.Sections.Add(sect)
            End Try

            ' An existing key keeps its position and the spelling of its name, and only its value
            ' changes. For example, SetValue("Main", "PORT", "80") on a [Main] holding "port=21"
            ' writes "port=80". A missing key is appended at the end of the section.
            Try
                myKey = sect.FindKey(cKeyName)
            Catch ex As KeyNotFoundException
                myKey = New Key
                myKey.Name = cKeyName
                sect.Keys.Add(myKey)
            End Try

            myKey.Value = value

        End Sub


        ''' <remarks>Used for quickly setting a value</remarks>
        ''' <param name="cFileName">Used for Quickly Reading... this will open, read, close file.</param>
        Public Sub SetValue(ByVal cSectionName As String, ByVal cKeyName As String, ByVal value As String, ByVal cFileName As String)

            ' The constructor stores cFileName's FileInfo in cFile, so SaveFile writes back to the
            ' same file.
            Dim myINI As New INIFile(cFileName)
            myINI.SetValue(cSectionName, cKeyName, value)
            myINI.SaveFile()

        End Sub
#End Region

#Region "Deleting"


        ''' <summary>
        ''' A missing section raises sectionNotFoundException from FindSection.
        ''' </summary>
        Public Sub DeleteSection(ByVal cSectionName As String)
            Dim sect As section = FindSection(cSectionName)
            If Not sect Is Nothing Then Me.Sections.Remove(sect)
        End Sub

        ''' <remarks>Used for quickly deleting a cSection.</remarks>
        ''' <param name="cFileName">Used for Quickly Reading... this will open, read, close file.</param>
        Public Sub DeleteSection(ByVal cSectionName As String, ByVal cFileName As String)
            Dim myfile As New INIFile(cFileName)
            myfile.DeleteSection(cSectionName)
            myfile.SaveFile()
        End Sub


        Public Sub DeleteKey(ByVal cSectionName As String, ByVal cKeyName As String)
            Dim sect As section
            Dim myKey As Key

            sect = FindSection(cSectionName)

            If Not sect Is Nothing Then

                ' A missing key raises KeyNotFoundException here.
                myKey = sect.FindKey(cKeyName)

                If Not myKey Is Nothing Then
                    sect.Keys.Remove(myKey)

                End If

            End If

        End Sub


        Public Sub DeleteKey(ByVal cSectionName As String, ByVal cKeyName As String, ByVal cFileName As String)
            Dim myfile As New INIFile(cFileName)
            myfile.DeleteKey(cSectionName, cKeyName)
            myfile.SaveFile()
        End Sub
#End Region

#Region "Renaming"
        ''' <summary>  Renames a Section.</summary>
        ''' <param name="cSectionName">The name of an already existing cSection you wish to rename.</param>
        ''' <param name="cNewName">The new cName of the cSection.  If you pass Nothing, it will make the cSection be cName-less.</param>
        Public Sub RenameSection(ByVal cSectionName As String, ByVal cNewName As String)
            Dim oldSection As section
            oldSection = FindSection(cSectionName)

            If Not oldSection Is Nothing Then
                ' A nameless section is written without a header, so its keys must come first in
                ' the text to be read back as nameless. That is why it is moved to index 0, or its
                ' keys are merged into a nameless section already at the front.
                If cNewName Is Nothing Then
                    If Not Me.Sections(0).Name Is Nothing Then
                        'make it the first cSection
                        Me.Sections.Remove(oldSection)
                        Me.Sections.Insert(0, oldSection)
                        oldSection.Name = Nothing
                    Else
                        'add all of its keys to the first nameless cSection
                        Me.Sections(0).Keys.AddRange(oldSection.Keys)
                        Me.Sections.Remove(oldSection)
                    End If
                Else
                    ' The new name is not checked against other sections. If it duplicates one,
                    ' FindSection returns whichever of the two comes first in Sections.
                    oldSection.Name = cNewName
                End If
            End If
        End Sub


        Public Sub RenameSection(ByVal cSectionName As String, ByVal cNewName As String, ByVal cFileName As String)
            Dim myfile As New INIFile(cFileName)
            myfile.RenameSection(cSectionName, cNewName)
            myfile.SaveFile()
        End Sub


        ''' <summary>
        ''' Comment lines cannot be renamed, because section.FindKey skips keys that have no name.
        ''' </summary>
        Public Sub RenameKey(ByVal cSectionName As String, ByVal cKeyName As String, ByVal cNewName As String)
            Dim myKey As Key
            myKey = FindKey(cSectionName, cKeyName)
            If Not myKey Is Nothing Then
                myKey.Name = cNewName
            End If
        End Sub


        Public Sub RenameKey(ByVal cSectionName As String, ByVal cKeyName As String, ByVal cNewName As String, ByVal cFileName As String)
            Dim myfile As New INIFile(cFileName)
            myfile.RenameKey(cSectionName, cKeyName, cNewName)
            myfile.SaveFile()
        End Sub
#End Region

#Region "Contents Handling"

        Public Property Contents() As String
            Get
                Dim result As System.Text.StringBuilder

                result = New System.Text.StringBuilder

                For Each sect As section In Me.Sections


                    ' For a section "Main" holding a comment "note" and then port=21, the output
                    ' is "[Main]", ";note", "port=21" and a blank line, with keys in list order.
                    If Not sect.Name Is Nothing Then
                        result.AppendLine(Me.SectionOpenChar & sect.Name & Me.SectionCloseChar)
                    End If

                    For Each key As Key In sect.Keys
                        If key.IsComment Then
                            result.AppendLine(Me.CommentChar & key.Value)
                        Else
                            ' A Value of Nothing concatenates as empty, so it is written as
                            ' "name=" and reloads as an empty string rather than Nothing.
                            result.AppendLine(key.Name & Me.NameValueDelimChar & key.Value)
                        End If
                    Next

                    result.AppendLine()

                Next


                Return result.ToString


            End Get
            Set(ByVal value As String)
                Dim sect As section
                Dim keyName, keyValue, key, newKeyName As String

                ' Assigning replaces everything; empty or Nothing text leaves no sections at all.
                Me.Sections.Clear()


                If String.IsNullOrEmpty(value) Then Exit Property

                Using sr As New IO.StringReader(value)

                    ' Because value is non-empty, the first ReadLine returns a line. Later lines
                    ' are read at the bottom of the loop, which ends when ReadLine returns
                    ' Nothing.
                    key = sr.ReadLine.Trim
                    keyName = key.Trim

                    sect = Nothing

                    Do
                        keyName = key.Trim

                        ' Lines that are blank after trimming are skipped and not kept anywhere.
                        If keyName.Length > 0 Then
                            Select Case keyName.Substring(0, 1)

                                Case Me.SectionOpenChar

                                    ' The name runs from after the open character to the first
                                    ' close character, dropping the rest: "[Main] ;x" gives
                                    ' "Main". Without a close character the rest of the line is
                                    ' used, so "[Main" also gives "Main". "[]" gives an empty
                                    ' name, not Nothing.
                                    If keyName.Contains(Me.SectionCloseChar) Then
                                        sect = New section(keyName.Substring(1, keyName.IndexOf((Me.SectionCloseChar)) - 1))
                                    Else
                                        sect = New section(keyName.Substring(1, keyName.Length - 1))
                                    End If

                                    Me.Sections.Add(sect)

                                Case Me.CommentChar

                                    ' A comment or key before any header gets a nameless section
                                    ' created to hold it.
                                    If sect Is Nothing Then
                                        sect = New section
                                        Me.Sections.Add(sect)
                                    End If
                                    sect.Keys.Add(New Key(keyName.Substring(1)))

                                Case Else

                                    ' Splits at the first delimiter, so later delimiters stay in
                                    ' the value: "a=b=c" gives name "a" and value "b=c". Only the
                                    ' whole line is trimmed, so "a = b" gives name "a " and value
                                    ' " b". A line with no delimiter becomes a key whose Value is
                                    ' Nothing.
                                    If keyName.Contains(Me.NameValueDelimChar) Then
                                        newKeyName = keyName.Substring(0, keyName.IndexOf(Me.NameValueDelimChar))
                                        keyValue = keyName.Substring(newKeyName.Length + 1)
                                    Else
                                        newKeyName = keyName
                                        keyValue = Nothing
                                    End If

                                    If sect Is Nothing Then
                                        sect = New section(Nothing)
                                        Me.Sections.Add(sect)
                                    End If

                                    sect.Keys.Add(New Key(newKeyName, keyValue))

                            End Select
                        End If
                        key = sr.ReadLine
                    Loop Until key Is Nothing

                    sr.Close()
                End Using

            End Set
        End Property

#End Region

#End Region

    End Class

#End Region

#Region "section Class"

    ''' <summary>
    ''' Keys holds name/value pairs and comment lines together, in file order; a Name of Nothing
    ''' marks the nameless leading section.
    ''' </summary>
    Public Class section

        Public Keys As New List(Of Key)
        Public Name As String


        Public Sub New()
        End Sub


        Public Sub New(ByVal cSectionName As String)
            Me.Name = cSectionName
        End Sub


        ''' <summary>
        ''' Skips keys without a name, which includes comments, and returns the first
        ''' case-insensitive match. cKeyName must not be Nothing while a named key exists, since
        ''' ToLower is called on it.
        ''' </summary>
        Public Function FindKey(ByVal cKeyName As String) As Key

            For Each key As Key In Me.Keys
                If Not key.Name Is Nothing Then
                    If key.Name.ToLower() = cKeyName.ToLower() Then
                        Return key
                    End If
                End If
            Next
            Throw New KeyNotFoundException(cKeyName)

        End Function

    End Class

#End Region

#Region "Key Class"

    ''' <summary>
    ''' A comment is a Key with IsComment True, its text in Value and Name Nothing. IsComment is
    ''' ReadOnly, so a key cannot switch between comment and pair after construction.
    ''' </summary>
    Public Class Key
        Public Name As String
        Public Value As String
        Public ReadOnly IsComment As Boolean

        Public Sub New(ByVal cKeyName As String, ByVal myValue As String)
            Me.Name = cKeyName
            Me.Value = myValue
            Me.IsComment = False
        End Sub

        Public Sub New(ByVal comment As String)
            Me.Value = comment
            Me.IsComment = True
        End Sub


        ''' <summary>
        ''' Makes a non-comment key with Name and Value Nothing; SetValue fills in Name afterwards.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

#End Region

#Region "Exceptions"

    Public Class FileNotSpecifiedException
        Inherits Exception
        Sub New()
            MyBase.New("A cFile was not specified for reading or writing. The field 'cFile' is set to 'Nothing'.")
        End Sub
    End Class
    ''' <summary>
    ''' The message embeds the name looked up, and a Nothing name concatenates as empty.
    ''' </summary>
    Public Class sectionNotFoundException
        Inherits Exception
        Sub New(ByVal cSectionName As String)
            MyBase.New("The section '" & cSectionName & "' was not found.")
        End Sub
    End Class
    Public Class KeyNotFoundException
        Inherits Exception
        Sub New(ByVal cKeyName As String)
            MyBase.New("The key '" & cKeyName & "' was not found.")
        End Sub
    End Class

#End Region

End Class

End Namespace
