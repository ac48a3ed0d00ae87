' Keeps each control's autocomplete suggestions and its last entered value across runs by storing
' them as XML files in a per-application folder under the user's roaming application data. A
' constructor builds the file names from the control's Name, loads both files, and wires the
' loaded collection into the control as its SuggestAppend custom source, optionally prefilling the
' text. Add records the last value and appends new text to the control's list, and Save copies
' both back and writes the files, so Add followed by Save persists an entry. Delete asks the user
' and removes both files but leaves the in-memory list and last value as they are.
#Region "Import"

Imports SpeedUp.GlobalDeclarations
Imports System.IO
Imports System.Xml.Serialization

#End Region

Namespace myLib
    Friend Class MyAutoComplete

#Region "Declarations"
        ''' <summary>
        ''' Suggestion list. It starts empty, is replaced by the deserialized collection when a
        ''' saved file exists, and is then shared with the control as its custom source.
        ''' </summary>
        Private _myWert As New AutoCompleteStringCollection
        ''' <summary>
        ''' Control name used as the base file name, so two controls with the same Name share one
        ''' pair of files.
        ''' </summary>
        Private _cName As String
        Private _cPfad As String
        ''' <summary>
        ''' Stays empty until it is loaded from the "L.xml" file or set by Add or Save.
        ''' </summary>
        Private _cLastValue As String = ""
#End Region

        ''' <summary>
        ''' INIT AUTOCOMPLETE FUNCTION 
        ''' </summary>
        ''' <param name="myTb">TextBox</param>
        ''' <param name="lLast">Last Added Value as Default</param>
        Public Sub New(ByRef myTb As TextBox, Optional lLast As Boolean = True)

            _cName = myTb.Name
            ' The folder gets one subfolder per application product name and ends with a
            ' backslash, so file names can be appended directly.
            _cPfad = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CAD_TEAM_IXRITRO\" & Application.ProductName & "\"
            If Not Directory.Exists(_cPfad) Then
                Directory.CreateDirectory(_cPfad)
            End If

            ' Loading must come before the wiring below, because LoadInt may replace _myWert with
            ' a new object and only the final reference is handed to the control.
            LoadInt()
            myTb.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            myTb.AutoCompleteSource = AutoCompleteSource.CustomSource
            ' The control receives this same collection object, so entries added through the
            ' control's source also appear here.
            myTb.AutoCompleteCustomSource = _myWert
            ' With lLast set to False, the control's existing text is left unchanged.
            If lLast Then myTb.Text = _cLastValue
        End Sub

        ''' <summary>
        ''' INIT AUTOCOMPLETE FUNCTION 
        ''' </summary>
        ''' <param name="myTb">Combobox</param>
        ''' <param name="lLast">Last Added Value as Default</param>
        Public Sub New(ByRef myTb As ComboBox, Optional lLast As Boolean = True)

            _cName = myTb.Name
            _cPfad = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CAD_TEAM_IXRITRO\" & Application.ProductName & "\"
            If Not Directory.Exists(_cPfad) Then
                Directory.CreateDirectory(_cPfad)
            End If

            LoadInt()
            myTb.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            myTb.AutoCompleteSource = AutoCompleteSource.CustomSource
            myTb.AutoCompleteCustomSource = _myWert
            If lLast Then myTb.Text = _cLastValue
        End Sub

        ''' <summary>
        ''' The Last Value All Saved getRead Only
        ''' </summary>
        ''' <returns>LAST SAVED STRING</returns>
        Public ReadOnly Property LastValue As String
            Get
                Return _cLastValue
            End Get
        End Property

        ''' <summary>
        ''' SAVE AUTO COMPLET WORD  (REPLACES OLD SELF DEFINED)
        ''' </summary>
        ''' <param name="value">TEXT BOX PARAMETER</param>
        Public Sub Save(ByRef value As TextBox)
            _cLastValue = value.Text
            ' Persists whatever list the control currently holds, which includes entries appended
            ' by Add.
            _myWert = value.AutoCompleteCustomSource
            SaveInt()
        End Sub

        ''' <summary>
        ''' SAVE AUTO COMPLET WORD  (REPLACES OLD SELF DEFINED)
        ''' </summary>
        ''' <param name="value">CombBox PARAMETER</param>
        Public Sub Save(ByRef value As ComboBox)
            _cLastValue = value.Text
            _myWert = value.AutoCompleteCustomSource
            SaveInt()
        End Sub

        ''' <summary>
        ''' DELETE THE XML FILE 
        ''' </summary>
        ''' <param name="value">TextBox Part</param>
        Public Sub Delete(ByRef value As TextBox)
            ' The name and path are recomputed from the passed control, so later Save calls use
            ' that control's file names.
            _cName = value.Name
            _cPfad = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CAD_TEAM_IXRITRO\" & Application.ProductName & "\"
            If MessageBox.Show("AutoComplet Werte löschen ?", "Frage ... ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Try
                    ' Each control has two files: Name.xml holds the list and NameL.xml holds the
                    ' last value. For a control named "txtPath" these are txtPath.xml and
                    ' txtPathL.xml.
                    If File.Exists(_cPfad & _cName & ".xml") Then
                        File.Delete(_cPfad & _cName & ".xml")
                    End If
                    If File.Exists(_cPfad & _cName & "L.xml") Then
                        File.Delete(_cPfad & _cName & "L.xml")
                    End If
                Catch e As Exception
                End Try
            End If
        End Sub

        ''' <summary>
        ''' DELETE THE XML FILE 
        ''' </summary>
        ''' <param name="value">ComboBox Part</param>
        Public Sub Delete(ByRef value As ComboBox)
            _cName = value.Name
            _cPfad = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CAD_TEAM_IXRITRO\" & Application.ProductName & "\"
            If MessageBox.Show("AutoComplet Werte löschen ?", "Frage ... ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Try
                    If File.Exists(_cPfad & _cName & ".xml") Then
                        File.Delete(_cPfad & _cName & ".xml")
                    End If
                    If File.Exists(_cPfad & _cName & "L.xml") Then
                        File.Delete(_cPfad & _cName & "L.xml")
                    End If
                Catch e As Exception
                End Try
            End If
        End Sub

        ''' <summary>
        ''' ADD AUTO COMPLET WORD
        ''' </summary>
        ''' <param name="value">TEXT BOX PARAMETER</param>
        Public Sub Add(ByRef value As TextBox)
            _cLastValue = value.Text
            ' The Contains check keeps duplicates out of the list, so repeating an existing text
            ' only updates the last value.
            If Not value.AutoCompleteCustomSource.Contains(value.Text) Then
                value.AutoCompleteCustomSource.Add(value.Text)
            End If
        End Sub

        ''' <summary>
        ''' ADD AUTO COMPLET WORD
        ''' </summary>
        ''' <param name="value">Combobox PARAMETER</param>
        Public Sub Add(ByRef value As ComboBox)
            _cLastValue = value.Text

            If Not value.AutoCompleteCustomSource.Contains(value.Text) Then
                value.AutoCompleteCustomSource.Add(value.Text)
            End If
        End Sub

        ''' <summary>
        ''' Reads the list first, then the last value. Each file is optional, and a missing one
        ''' leaves its field unchanged. Any exception is caught and ignored, so a failure while
        ''' reading the first file also skips the second.
        ''' </summary>
        Private Sub LoadInt()
            Try
                Dim serializer1 As New XmlSerializer(GetType(AutoCompleteStringCollection))
                If File.Exists(_cPfad & _cName & ".xml") Then
                    Using myStr As New StreamReader(_cPfad & _cName & ".xml")
                        _myWert = DirectCast(serializer1.Deserialize(myStr), AutoCompleteStringCollection)
                    End Using
                End If

                Dim serializer As New XmlSerializer(GetType(String))
                If File.Exists(_cPfad & _cName & "L.xml") Then
                    Using myStr As New StreamReader(_cPfad & _cName & "L.xml")
                        _cLastValue = CStr(serializer.Deserialize(myStr))
                    End Using
                End If

            Catch e As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Overwrites both files on every call, list first and then last value. If writing the list
        ''' throws, the last-value file is not written, and no error reaches the caller.
        ''' </summary>
        Private Sub SaveInt()
            Try
                Dim serializer1 As New XmlSerializer(GetType(AutoCompleteStringCollection))
                Using myStream As New StreamWriter(_cPfad & _cName & ".xml")
                    serializer1.Serialize(myStream, _myWert)
                End Using

                Dim serializer As New XmlSerializer(GetType(String))
                Using myStream As New StreamWriter(_cPfad & _cName & "L.xml")
                    serializer.Serialize(myStream, _cLastValue)
                End Using

            Catch e As Exception
            End Try
        End Sub

    End Class
End Namespace
