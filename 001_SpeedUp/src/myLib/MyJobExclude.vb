' Keeps a persistent list of excluded files as a single XML file in a fixed folder under roaming
' application data. Each entry is an ArrayList of id, file name and folder. The constructor
' creates the folder and loads the file. Add and both Del overloads change the list and rewrite
' the file, while Check and List only read the in-memory copy.
#Region "Import"

Imports SpeedUp.GlobalDeclarations
Imports System.IO
Imports System.Xml.Serialization

#End Region

Namespace myLib
Friend Class MyJobExclude

#Region "Declarations"
    ''' <summary>
    ''' Each entry holds three items in fixed order: index 0 is the file id, index 1 the file name
    ''' and index 2 the folder. Every other member depends on these positions.
    ''' </summary>
    Private _excludeId As New List(Of ArrayList)
    Private ReadOnly _cName As String = "ExcludeList"
    Private ReadOnly _cPfad As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CAD_TEAM_IXRITRO\Jobprozessor\"
#End Region

    Public Sub New()
        If Not Directory.Exists(_cPfad) Then
            Directory.CreateDirectory(_cPfad)
        End If

        Load()
    End Sub

    ''' <summary>
    ''' All DEL FROM LIST
    ''' </summary>
    Public Sub DelAll()
        ' File.Delete does not throw when the file is absent. The list is then reset so memory
        ' matches disk.
        File.Delete(_cPfad & _cName & ".xml")
        _excludeId = New List(Of ArrayList)
    End Sub

    Private Sub Load()
        ' Without a file the list stays empty. Nothing is caught here, so an unreadable file
        ' raises its exception out of the constructor.
        Dim serializer As New XmlSerializer(GetType(List(Of ArrayList)))
        If File.Exists(_cPfad & _cName & ".xml") Then
            Using myStr As New StreamReader(_cPfad & _cName & ".xml")
                _excludeId = DirectCast(serializer.Deserialize(myStr), List(Of ArrayList))
            End Using
        End If
    End Sub

    Private Sub Save()

        Dim serializer As New XmlSerializer(GetType(List(Of ArrayList)))
        Using myStream As New StreamWriter(_cPfad & _cName & ".xml")
            serializer.Serialize(myStream, _excludeId)
        End Using
    End Sub

    ''' <summary>
    ''' ADD TO EXCLUDE FROM LIST
    ''' </summary>
    ''' <param name="nFileId">FILE ID</param>
    Public Sub Add(nFileId As Long, cFileName As String, cFolder As String)
        Dim myList As New ArrayList
        myList.Add(nFileId)
        myList.Add(cFileName)
        myList.Add(cFolder)

        ' When the list is not empty, the loop exits without saving if the id already exists, so
        ' ids stay unique. For example, adding id 7 twice keeps only the first name and folder.
        If _excludeId.Count = 0 Then
            _excludeId.Add(myList)
        Else
            For Each myId As ArrayList In _excludeId
                If myId.Item(0) = nFileId Then
                    Exit Sub
                End If
            Next
            _excludeId.Add(myList)
        End If
        Save()
    End Sub

    ''' <summary>
    ''' DEL FROM LIST
    ''' </summary>
    ''' <param name="nFileId">Id</param>
    Public Sub Del(nFileId As Long)
        ' Copies every entry whose id differs, which drops all matches, and then saves even if
        ' nothing was removed.
        Dim myTempExcludeId As New List(Of ArrayList)

        For Each myId As ArrayList In _excludeId
            If myId.Item(0) = nFileId Then
                Continue For
            Else
                myTempExcludeId.Add(myId)
            End If
        Next

        _excludeId = myTempExcludeId
        Save()
    End Sub

    ''' <summary>
    ''' DEL FROM LIST
    ''' </summary>
    ''' <param name="cFileName">FILE NAME</param>
    Public Sub Del(cFileName As String)
        ' Matches on file name only, so every entry with that name is removed whatever its folder.
        Dim myTempExcludeId As New List(Of ArrayList)

        For Each myId As ArrayList In _excludeId
            If myId.Item(1) = cFileName Then
                Continue For
            Else
                myTempExcludeId.Add(myId)
            End If
        Next

        _excludeId = myTempExcludeId
        Save()
    End Sub

    ''' <summary>
    ''' CHECK WHETHER AN ID EXCLUDED
    ''' </summary>
    ''' <param name="nFileId">ID</param>
    ''' <returns>FALSE IF NOT EXCLUDED / TRUE IF EXCLUDED</returns>
    Public Function Check(nFileId As Long)
        For Each myId As ArrayList In _excludeId
            If myId.Item(0) = nFileId Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' EXCLUDE LIST
    ''' </summary>
    ''' <returns>LIST OF EXCLUDED FILENAMES AND FOLDERS</returns>
    Public ReadOnly Property List As List(Of String)
        Get
            ' Each string is the name followed by the folder. For example, "part.txt" in "D:\Work"
            ' gives "part.txt\D:\Work".
            Dim myList As New List(Of String)
            For Each myId As ArrayList In _excludeId
                myList.Add(myId.Item(1) + "\" + myId.Item(2))
            Next

            Return myList
        End Get
    End Property

End Class
End Namespace
