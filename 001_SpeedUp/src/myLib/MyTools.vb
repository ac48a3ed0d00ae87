' Shared helpers for a desktop UI: they keep window and grid layouts between sessions, read config
' values and handle files. Position, size and free user values are stored as comma-joined strings
' under one HKEY_CURRENT_USER registry key. Each PositionSave overload writes the field layout
' that its matching PositionLoad splits back apart. Grid column layouts round-trip through one XML
' file per grid in the roaming application-data folder. SetRoControls and DelRoControls work as a
' pair: the first lays read-only text boxes tagged "HLP" over disabled inputs, and the second
' removes them. Most members catch their own exceptions and report failure through return values
' or defaults instead of throwing.
Imports System.Drawing.Printing

Namespace myLib
Public Module MyTools
    ''' <summary>
    ''' Looks for a "setting" element, two levels below any "applicationSettings" element, whose
    ''' first attribute matches cName ignoring case, and returns the inner text of its "value"
    ''' child. The search does not stop at the first hit, so a later match overwrites an earlier
    ''' one. With no match the caller gets "no Value found for &lt;name&gt;". On any load or parse
    ''' failure the exception message is returned as if it were the value, so callers cannot tell an
    ''' error from a real setting.
    ''' </summary>
    Function ReadConfigAsXml(ByVal cName As String, Optional ByVal cFile As String = "") As String
        Dim oXmlDoc As New Xml.XmlDocument
        Dim cTemp As String = "no Value found for " & cName
        Try
            ' An empty cFile means the running assembly's own .config file, built by adding
            ' ".config" to the assembly path.
            If cFile = "" Then
                Dim config As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
                cFile = Reflection.Assembly.GetExecutingAssembly.Location & ".config"
            End If

            ' Whitespace is preserved, so indentation text nodes also show up in ChildNodes.
            ' Checking Name = "setting" and Name = "value" below skips them.
            oXmlDoc.PreserveWhitespace = True
            oXmlDoc.Load(cFile)
            Try
                Dim nD1 As Integer, nD2 As Integer, nD3 As Integer, nD4 As Integer
                For nD1 = 0 To oXmlDoc.GetElementsByTagName("applicationSettings").Count - 1
                    For nD2 = 0 To oXmlDoc.GetElementsByTagName("applicationSettings").Item(nD1).ChildNodes.Count - 1
                        For nD3 = 0 To oXmlDoc.GetElementsByTagName("applicationSettings").Item(nD1).ChildNodes.Item(nD2).ChildNodes.Count - 1
                            If oXmlDoc.GetElementsByTagName("applicationSettings").Item(nD1).ChildNodes.Item(nD2).ChildNodes.Item(nD3).Name = "setting" Then
                                ' Only the first attribute is compared, so the setting's name
                                ' attribute must come before any other attribute on the element.
                                If oXmlDoc.GetElementsByTagName("applicationSettings").Item(nD1).ChildNodes.Item(nD2).ChildNodes.Item(nD3).Attributes.Item(0).Value.ToUpper = cName.ToUpper Then
                                    For nD4 = 0 To oXmlDoc.GetElementsByTagName("applicationSettings").Item(nD1).ChildNodes.Item(nD2).ChildNodes.Item(nD3).ChildNodes.Count - 1
                                        If oXmlDoc.GetElementsByTagName("applicationSettings").Item(nD1).ChildNodes.Item(nD2).ChildNodes.Item(nD3).ChildNodes.Item(nD4).Name = "value" Then
                                            cTemp = oXmlDoc.GetElementsByTagName("applicationSettings").Item(nD1).ChildNodes.Item(nD2).ChildNodes.Item(nD3).ChildNodes.Item(nD4).InnerText
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    Next
                Next
                Return cTemp
            Catch ex As Exception
                Return ex.Message
            End Try
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Restores a form from a stored "left,top,width,height" string. Size is applied only to
    ''' sizable border styles, so fixed dialogs get only their position. A coordinate below the
    ''' primary working area's left or top edge is replaced by 200. For example, "-50,30,640,480" on
    ''' a sizable form gives Left 200, Top 30, Width 640, Height 480. A missing value, or a count
    ''' other than four fields, leaves the form untouched.
    ''' </summary>
    Sub PositionLoad(ByRef frm As System.Windows.Forms.Form, ByVal strName As String)
        Try
            Dim myData As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", strName, Nothing)
            If Not myData Is Nothing Then
                Dim arr() As String = Split(myData.ToString, ",")
                ' UBound 3 means exactly four comma-separated parts, the format PositionSave
                ' writes for forms.
                If UBound(arr) = 3 Then
                    Select Case frm.FormBorderStyle
                        Case System.Windows.Forms.FormBorderStyle.Sizable, System.Windows.Forms.FormBorderStyle.SizableToolWindow
                            Dim x As Long = CInt(arr(0))
                            Dim y As Long = CInt(arr(1))
                            If x < Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left Then
                                frm.Left = 200
                            Else
                                frm.Left = x
                            End If
                            If y < Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top Then
                                frm.Top = 200
                            Else
                                frm.Top = y
                            End If
                            frm.Width = CInt(arr(2))
                            frm.Height = CInt(arr(3))
                        Case Else
                            Dim x As Long = CInt(arr(0))
                            Dim y As Long = CInt(arr(1))
                            If x < Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left Then
                                frm.Left = 200
                            Else
                                frm.Left = x
                            End If
                            If y < Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top Then
                                frm.Top = 200
                            Else
                                frm.Top = y
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Restores a DockableWindow from the six-field string that the matching PositionSave writes.
    ''' The first four numbers go to Move, the fifth is the docking state name and the sixth is
    ''' visibility.
    ''' </summary>
    Sub PositionLoad(ByRef frm As Inventor.DockableWindow, ByVal strName As String)
        Try
            Dim myData As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", strName, Nothing)
            If Not myData Is Nothing Then
                'sonst daten auswerten und reaktivieren

                Dim arr() As String = Split(myData.ToString, ",")
                If UBound(arr) = 5 Then
                    frm.Move(CInt(arr(0)), CInt(arr(1)), CInt(arr(2)), CInt(arr(3)))
                    ' String.Format writes the enum by its member name, for example "kFloat". Any
                    ' text not listed here leaves the docking state as it is.
                    Select Case arr(4)
                        Case "kFloat"
                            frm.DockingState = Inventor.DockingStateEnum.kFloat
                        Case "kDockBottom"
                            frm.DockingState = Inventor.DockingStateEnum.kDockBottom
                        Case "kDockLastKnown"
                            frm.DockingState = Inventor.DockingStateEnum.kDockLastKnown
                        Case "kDockLeft"
                            frm.DockingState = Inventor.DockingStateEnum.kDockLeft
                        Case "kDockRight"
                            frm.DockingState = Inventor.DockingStateEnum.kDockRight
                        Case "kDockTop"
                            frm.DockingState = Inventor.DockingStateEnum.kDockTop
                    End Select
                    ' CBool accepts the "True"/"False" text produced by Boolean formatting in
                    ' PositionSave.
                    frm.Visible = CBool(arr(5))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills a Rectangle from the stored four-field string. ByRef is needed because Rectangle is a
    ''' structure. A stored value with the wrong field count falls back to 0,0,800,800. A missing
    ''' registry value leaves oPosition unchanged.
    ''' </summary>
    Sub PositionLoad(ByVal cProgName As String, ByRef oPosition As Rectangle)
        Try

            Dim myData As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", cProgName, Nothing)
            If Not myData Is Nothing Then
                'sonst daten auswerten und reaktivieren

                Dim arr() As String = Split(myData.ToString, ",")
                If UBound(arr) = 3 Then
                    oPosition.X = CInt(arr(0))
                    oPosition.Y = CInt(arr(1))
                    oPosition.Width = CInt(arr(2))
                    oPosition.Height = CInt(arr(3))
                Else
                    oPosition.X = 0
                    oPosition.Y = 0
                    oPosition.Width = 800
                    oPosition.Height = 800
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only the Normal window state is saved, so the last restored bounds survive rather than
    ''' maximized or minimized ones.
    ''' </summary>
    Sub PositionSave(ByRef frm As System.Windows.Forms.Form, ByVal strName As String)
        Try
            If frm.WindowState = Windows.Forms.FormWindowState.Normal Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", strName, String.Format("{0},{1},{2},{3}", frm.Left, frm.Top, frm.Width, frm.Height))
            End If
        Catch ex As Exception
        End Try
    End Sub
    Sub PositionSave(ByRef frm As Inventor.DockableWindow, ByVal strName As String)
        Try
            ' Six fields are written here, matching the UBound 5 check in the DockableWindow
            ' PositionLoad.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", strName, String.Format("{0},{1},{2},{3},{4},{5}", frm.Top, frm.Left, frm.Height, frm.Width, frm.DockingState, frm.Visible))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes the same "X,Y,Width,Height" layout that the Rectangle overload of PositionLoad reads
    ''' back.
    ''' </summary>
    Sub PositionSave(ByVal cProgName As String, ByVal oPosition As Rectangle)
        '' Rectangle kann oposition.X  oPosition.Y  oPosition.Width  oPosition.Height
        Try
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", cProgName, String.Format("{0},{1},{2},{3}", oPosition.X, oPosition.Y, oPosition.Width, oPosition.Height))
        Catch ex As Exception
            Diagnostics.Debug.Print("PositionSave : " & ex.Message)
            Diagnostics.Debug.Print("PositionSave : " & ex.StackTrace)
        End Try
    End Sub
    Sub UserValueSave(ByVal cName As String, ByVal cWert As String)
        Try
            ' The value is stored under the same registry key the position helpers use, so a name
            ' shared with a saved window layout would overwrite that layout.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", cName, cWert)
        Catch ex As Exception
            Diagnostics.Debug.Print("UserValueSave : " & ex.Message)
            Diagnostics.Debug.Print("UserValueSave : " & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' A missing value makes GetValue return Nothing, and the following ToString throws. The catch
    ''' turns that case, like any other failure, into cDef.
    ''' </summary>
    Function UserValueLoad(ByVal cName As String, Optional ByVal cDef As String = "") As String
        Try
            Return Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", cName, Nothing).ToString
        Catch ex As Exception
            Return cDef
        End Try
    End Function


    ''' <summary>
    ''' Reads the same four-field string as PositionLoad but applies only width and height, and only
    ''' for sizable border styles, so the form keeps its current location.
    ''' </summary>
    Sub GetSize(ByRef frm As System.Windows.Forms.Form, ByVal strName As String)
        Try
            Dim myData As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ixmevia_lib\", strName, Nothing)
            If Not myData Is Nothing Then
                Dim arr() As String = Split(myData.ToString, ",")
                If UBound(arr) = 3 Then
                    Select Case frm.FormBorderStyle
                        Case System.Windows.Forms.FormBorderStyle.Sizable, System.Windows.Forms.FormBorderStyle.SizableToolWindow
                            frm.Width = CInt(arr(2))
                            frm.Height = CInt(arr(3))
                    End Select
                End If
            End If
        Catch ex As Exception
            Diagnostics.Debug.Print("GetSize" & ex.Message)
            Diagnostics.Debug.Print("GetSize" & ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' Undoes SetRoControls. Every listed control is made visible again, and text boxes tagged
    ''' "HLP" are removed through myForm.Controls. The list must therefore include the helper text
    ''' boxes themselves.
    ''' </summary>
    Sub DelRoControls(ByVal myForm As System.Windows.Forms.Form, ByVal oList As List(Of System.Windows.Forms.Control))

        ' RO Changes
        For Each oItem As System.Windows.Forms.Control In oList
            oItem.Visible = True
            If TypeOf oItem Is System.Windows.Forms.TextBox Then
                ' Textbox bleibt aktiv
                If oItem.Tag = "HLP" Then
                    myForm.Controls.Remove(oItem)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' For each visible but disabled TextBox, NumericUpDown, DateTimePicker or ComboBox, hides the
    ''' original and places a read-only TextBox of the same location and size in the same parent.
    ''' The overlay shows the original's text or value. Members are reached through late binding on
    ''' Object, so this relies on Option Strict being off.
    ''' </summary>
    Sub SetRoControls(ByVal oList As List(Of System.Windows.Forms.Control))

        ' RO Changes
        Diagnostics.Debug.Print("------------")
        Dim oTextbox As Windows.Forms.TextBox
        For Each oItem As Object In oList
            If TypeOf oItem Is System.Windows.Forms.TextBox Or TypeOf oItem Is System.Windows.Forms.NumericUpDown Or TypeOf oItem Is System.Windows.Forms.DateTimePicker Or TypeOf oItem Is System.Windows.Forms.ComboBox Then
                If oItem.Visible = True Then
                    If oItem.Enabled = False Then
                        oItem.Visible = False
                        oTextbox = New Windows.Forms.TextBox
                        oTextbox.Location = oItem.Location
                        oTextbox.Height = oItem.Height
                        oTextbox.Width = oItem.Width
                        Select Case True
                            Case TypeOf oItem Is System.Windows.Forms.TextBox
                                oTextbox.Multiline = oItem.Multiline
                                oTextbox.Text = oItem.Text
                                oTextbox.TextAlign = oItem.TextAlign
                            Case TypeOf oItem Is System.Windows.Forms.ComboBox
                                oTextbox.Text = oItem.Text
                                ' A ComboBox tagged "AL" gets its overlay text right-aligned.
                                ' Other combo boxes keep the TextBox default alignment.
                                If oItem.tag = "AL" Then
                                    oTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                                End If
                            Case TypeOf oItem Is System.Windows.Forms.NumericUpDown
                                oTextbox.Text = oItem.value
                                oTextbox.TextAlign = oItem.TextAlign
                            Case TypeOf oItem Is System.Windows.Forms.DateTimePicker
                                oTextbox.Text = oItem.value
                        End Select
                        ' The "HLP" tag is the marker DelRoControls uses to find and remove these
                        ' overlays.
                        oTextbox.Tag = "HLP"
                        oTextbox.ReadOnly = True
                        oTextbox.Visible = True
                        oItem.Parent.Controls.Add(oTextbox)
                    End If
                End If
            End If
        Next
    End Sub


    Sub DataGridViewSettingLoad(ByVal dgv As System.Windows.Forms.DataGridView, Optional ByVal cName As String = "")

        Try
            ' Both the load and save methods build the same folder from application data plus the
            ' product name, so layouts are kept apart per application.
            Dim cConfPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CAD_TEAM_IXRITRO\" & Windows.Forms.Application.ProductName & "\"
            If Not IO.Directory.Exists(cConfPath) Then
                IO.Directory.CreateDirectory(cConfPath)
            End If

            Dim xmlDoc As Xml.XmlDocument
            Dim myNodeList As Xml.XmlNodeList
            Dim nRow As Integer

            ' The file name comes from cName, else from a non-empty Tag, else from the grid's
            ' Name. This is the same order as in DataGridViewSettingSave, so both methods resolve
            ' to the same file.
            If cName.Length = 0 Then
                Dim cTemp As String = If(dgv.Tag Is Nothing, "", dgv.Tag.ToString)
                If cTemp.Length > 0 Then
                    cName = cTemp
                Else
                    cName = dgv.Name
                End If
            End If
            xmlDoc = New Xml.XmlDocument
            ' A missing file throws here and is swallowed by the empty catch, which leaves the
            ' grid's designer layout in place.
            Using fs As New System.IO.FileStream(cConfPath & "" & cName & ".xml", IO.FileMode.Open, IO.FileAccess.Read)
                xmlDoc.Load(fs)
                myNodeList = xmlDoc.GetElementsByTagName("column")
                For nRow = 0 To myNodeList.Count - 1
                    myNodeList(nRow).ChildNodes.Item(0).InnerText.Trim()
                    ' Children are read by position: 0 name, 1 width, 2 header text, 3 display
                    ' index, 4 visible. This is the order DataGridViewSettingSave writes them, so
                    ' element names inside "column" are not checked.
                    Dim cName0 As String = myNodeList(nRow).ChildNodes.Item(0).InnerText.Trim()
                    Dim nWidth As Integer = Integer.Parse(myNodeList(nRow).ChildNodes.Item(1).InnerText.Trim())
                    Dim cHeaderText As String = myNodeList(nRow).ChildNodes.Item(2).InnerText.Trim()
                    Dim nDisplIndex As Integer = Integer.Parse(myNodeList(nRow).ChildNodes.Item(3).InnerText.Trim())
                    Dim bVisible As Boolean = Convert.ToBoolean(myNodeList(nRow).ChildNodes.Item(4).InnerText.Trim())
                    ' Columns are looked up by stored name. A column that no longer exists, or an
                    ' unparsable number, ends the loop through the catch, so the columns after it
                    ' keep their current settings.
                    dgv.Columns.Item(cName0).Width = nWidth
                    dgv.Columns.Item(cName0).HeaderText = cHeaderText
                    dgv.Columns.Item(cName0).DisplayIndex = nDisplIndex
                    dgv.Columns.Item(cName0).Visible = bVisible
                Next
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Writes one "column" element per grid column, under a root element named after the grid. Each
    ''' holds Name, width, headertext, displayindex and visible in the order DataGridViewSettingLoad
    ''' reads by position.
    ''' </summary>
    Sub DataGridViewSettingSave(ByVal dgv As System.Windows.Forms.DataGridView, Optional ByVal cName As String = "")
        Dim xmlWriter As Xml.XmlTextWriter
        Try
            Dim cConfPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CAD_TEAM_IXRITRO\" & Windows.Forms.Application.ProductName & "\"
            If Not IO.Directory.Exists(cConfPath) Then
                IO.Directory.CreateDirectory(cConfPath)
            End If

            Dim nRow As Integer
            If cName.Length = 0 Then
                Dim cTemp As String = If(dgv.Tag Is Nothing, "", dgv.Tag.ToString)
                If cTemp.Length > 0 Then
                    cName = cTemp
                Else
                    cName = dgv.Name
                End If
            End If
            ' A Nothing encoding makes XmlTextWriter write UTF-8. An existing file of the same
            ' name is overwritten.
            xmlWriter = New Xml.XmlTextWriter(cConfPath & "" & cName & ".xml", Nothing)
            xmlWriter.WriteStartDocument()
            xmlWriter.WriteStartElement(dgv.Name)
            For nRow = 0 To dgv.Columns.Count - 1
                xmlWriter.WriteStartElement("column")
                xmlWriter.WriteStartElement("Name")
                xmlWriter.WriteString(dgv.Columns.Item(nRow).Name)
                xmlWriter.WriteEndElement()
                xmlWriter.WriteStartElement("width")
                xmlWriter.WriteString(dgv.Columns.Item(nRow).Width.ToString)
                xmlWriter.WriteEndElement()
                xmlWriter.WriteStartElement("headertext")
                xmlWriter.WriteString(dgv.Columns.Item(nRow).HeaderText)
                xmlWriter.WriteEndElement()
                xmlWriter.WriteStartElement("displayindex")
                xmlWriter.WriteString(dgv.Columns.Item(nRow).DisplayIndex.ToString)
                xmlWriter.WriteEndElement()
                xmlWriter.WriteStartElement("visible")
                ' Boolean ToString gives "True"/"False", which Convert.ToBoolean parses on load.
                xmlWriter.WriteString(dgv.Columns.Item(nRow).Visible.ToString)
                xmlWriter.WriteEndElement()
                xmlWriter.WriteEndElement()
            Next
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndDocument()
            xmlWriter.Close()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' lokaler Speicher im Programm, Name, Wert, Optional Defaultwert bei der Abfrage
    ''' But not Thread-Safe
    ''' </summary>
    ''' <param name="cPara">Name des Parameters</param>
    ''' <param name="cWert">Wert</param>
    ''' <param name="cDef">Default wert bei der Abfrage</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function MemCfg(ByVal cPara As String, Optional ByVal cWert As String = "", Optional ByVal cDef As String = "") As String
        ' Initialisierung
        Static aa As New ArrayList
        ' ac holds the names and aa holds matching two-element [name, value] arrays at the same
        ' index. Both Static lists live for the whole process. Lookup uses IndexOf, so names are
        ' case-sensitive.
        Static ac As New ArrayList
        Dim aParams(1) As String
        Dim nIndex As Integer
        nIndex = ac.IndexOf(cPara)
        ' A call with neither value nor default reads the stored value of a known name. Example:
        ' after MemCfg("a","5"), MemCfg("a") returns "5".
        If nIndex > -1 And cWert.Length = 0 And cDef.Length = 0 Then
            Return aa(nIndex)(1)
        Else
            ' Every other call writes. The value falls back to cDef, and the text "..." stores an
            ' empty string, which clears a value that an empty argument could not.
            If cWert.Length = 0 And cDef.Length > 0 Then cWert = cDef
            If cWert = "..." Then cWert = ""
            aParams(0) = cPara
            aParams(1) = cWert
            If nIndex = -1 Then
                aa.Add(aParams)
                ac.Add(cPara)
                ' A new name returns cDef rather than the stored value. MemCfg("a","5") on first
                ' use stores "5" but returns "", while MemCfg("b","","7") stores and returns "7".
                Return cDef
            Else
                ' An existing entry gets a fresh array rather than a changed one, so ac and aa
                ' stay aligned by index.
                aa(nIndex) = aParams
                Return cWert
            End If
        End If
    End Function



    ''' <summary>
    ''' Each invalid file-name character is replaced by an underscore. For example, "a:b?.txt"
    ''' becomes "a_b_.txt".
    ''' </summary>
    Function RemoveInvalidFileNameChars(ByVal userInput As String) As String
        For Each sNotAllowedCharacter As String In IO.Path.GetInvalidFileNameChars()
            userInput = userInput.Replace(sNotAllowedCharacter, "_")
        Next
        Return userInput
    End Function

    ''' <summary>
    ''' GetInvalidPathChars is a smaller set than the file-name set and leaves out the directory
    ''' separators, so folder structure survives.
    ''' </summary>
    Function RemoveInvalidPathNameChars(ByVal userInput As String) As String
        For Each sNotAllowedCharacter As String In IO.Path.GetInvalidPathChars()
            userInput = userInput.Replace(sNotAllowedCharacter, "_")
        Next
        Return userInput
    End Function


    ''' <summary>
    ''' Returns a success flag and a message. A file that does not exist counts as success, so
    ''' callers can treat the result as "the file is gone".
    ''' </summary>
    Function FileDelete(ByVal cFile As String) As KeyValuePair(Of Boolean, String)
        If IO.File.Exists(cFile) Then
            Try
                ' Normal attributes are set first, so a read-only file can still be deleted.
                IO.File.SetAttributes(cFile, IO.FileAttributes.Normal)
                IO.File.Delete(cFile)
                ' Existence is checked again after Delete, and failure is reported only if the
                ' file is still there.
                If IO.File.Exists(cFile) Then
                    Return New KeyValuePair(Of Boolean, String)(False, "Datei " & cFile & " konnte nicht gelöscht werden !")
                Else
                    Return New KeyValuePair(Of Boolean, String)(True, "Datei " & cFile & "glöscht !")
                End If
            Catch ex As Exception
                Return New KeyValuePair(Of Boolean, String)(False, "Datei : " & cFile & " - Fehler beim Löschen : " & ex.Message)
            End Try
        Else
            Return New KeyValuePair(Of Boolean, String)(True, "Datei " & cFile & "existiert nicht")
        End If
    End Function
    ''' <summary>
    ''' Creates the target folder if needed, then copies without overwriting. An existing target
    ''' file makes File.Copy throw, and that is returned as False with the error message.
    ''' </summary>
    Function FileCopy(ByVal cVon As String, ByVal cNach As String) As KeyValuePair(Of Boolean, String)
        If IO.File.Exists(cVon) Then
            Dim cPath As String = IO.Path.GetDirectoryName(cNach)
            If Not IO.Directory.Exists(cPath) Then
                IO.Directory.CreateDirectory(cPath)
            End If
            If IO.Directory.Exists(cPath) Then
                Try
                    ' The success result is built before the copy but returned only if File.Copy
                    ' does not throw.
                    Dim result = New KeyValuePair(Of Boolean, String)(True, "Copy von : " & cVon & " Nach : " & cNach)
                    ' Copy File
                    IO.File.Copy(cVon, cNach)

                    Return result
                Catch ex As Exception
                    Return New KeyValuePair(Of Boolean, String)(False, "Error bei Copy " & ex.Message)
                End Try
            Else
                Return New KeyValuePair(Of Boolean, String)(False, "Ziel Pfad : " & cPath & " existiert nicht")
            End If
        Else
            Return New KeyValuePair(Of Boolean, String)(False, "Datei : " & cVon & " existiert nicht")
        End If
    End Function

End Module
End Namespace
