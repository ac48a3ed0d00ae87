' Provides functions that are called by name from template field expressions. The instance
' functions wrap Visual Basic runtime string, math, date and environment helpers. The shared
' getters read from a viewer row, an Inventor parts-list or BOM row, document property sets, or
' parameters. Most shared getters work in two phases held in shared fields: a call with an empty
' name and an object stores the context, and a call with an empty name and no object clears it. A
' call with a name then reads from the stored context, so context must be set before reading and
' stays shared across all instances until cleared.
Imports System.Net.NetworkInformation
Imports System.DirectoryServices
Imports SpeedUp.myLib

Namespace myPdfLib
    Public Class myEvalFunctions
        ''' <summary>
        ''' Viewer row stored by GetViewerRow: a list of string arrays, each holding the column name
        ''' at index 0 and the value at index 1.
        ''' </summary>
        Private Shared oSetColl As ArrayList
        ''' <summary>
        ''' Only one of the two stored rows is read at a time, chosen by cType.
        ''' </summary>
        Private Shared oRowIdw As Inventor.PartsListRow
        Private Shared oRowIam As Inventor.BOMRow
        ''' <summary>
        ''' Property sets stored together with a BOM row; they are used for names other than POS,
        ''' ANZAHL and GESAMT.
        ''' </summary>
        Private Shared oProps As Inventor.PropertySets
        ''' <summary>
        ''' Holds "IDW" or "IAM" from the last row that was stored; a reset call clears the rows but
        ''' leaves this value as it was.
        ''' </summary>
        Private Shared [cType] As String
        ''' <summary>
        ''' Property sets stored for GetProperty and kept separate from the BOM row's sets.
        ''' </summary>
        Private Shared oDocProps As Inventor.PropertySets

#Region "Funktionen"
        'numerische Funktionen
        Public Function sin(v As Double) As Double
            Return Math.Sin(v)
        End Function
        Public Function now() As DateTime
            Return Microsoft.VisualBasic.Now
        End Function
        Public Function today() As DateTime
            Return Microsoft.VisualBasic.Today()
        End Function
        ''' <summary>
        ''' Randomize reseeds from the timer on every call. Rnd returns a value in [0,1), and
        ''' converting the scaled value to Integer rounds it, so the result is 0 to 100 inclusive;
        ''' for example 0.996 gives 99.6, which rounds to 100.
        ''' </summary>
        Public Function rnd() As Integer
            Randomize()
            Return Microsoft.VisualBasic.Rnd() * 100
        End Function
        Public Function random() As Integer
            Randomize()
            Return Microsoft.VisualBasic.Rnd() * 100
        End Function
        ''' <summary>
        ''' Index and length are converted to Integer, and Mid counts from 1, so Mid("Inventor", 3,
        ''' 4) gives "vent".
        ''' </summary>
        Public Function mid(str As String, index As Double, len As Double) As String
            Return Microsoft.VisualBasic.Mid(str, index, len)
        End Function
        Public Function len(str As String) As Double
            Return Microsoft.VisualBasic.Len(str)
        End Function
        ''' <summary>
        ''' Val reads only the leading numeric characters, so "12abc" gives 12 and "abc" gives 0.
        ''' </summary>
        Public Function val(str As String) As Double
            Return Microsoft.VisualBasic.Val(str)
        End Function
        Public Function trim(str As String) As String
            Return Microsoft.VisualBasic.Trim(str)
        End Function
        Public Function replace(cText As String, cFind As String, cReplace As String) As String
            Return Microsoft.VisualBasic.Replace(cText, cFind, cReplace)
        End Function
        'Bedingungsfunktionen
        Public Function ifn(cond As Boolean, trueValue As Double, falseValue As Double) As Double
            If cond Then Return trueValue
            Return falseValue
        End Function
        Public Function ifd(cond As Boolean, trueValue As DateTime, falseValue As DateTime) As DateTime
            If cond Then Return trueValue
            Return falseValue
        End Function
        Public Function ifs(cond As Boolean, trueValue As String, falseValue As String) As String
            If cond Then Return trueValue
            Return falseValue
        End Function
        Public Function format(value As Object, style As String) As String
            Return Microsoft.VisualBasic.Format(value, style)
        End Function
        Public Function ucase(value As String) As String
            Return Microsoft.VisualBasic.UCase(value)
        End Function
        Public Function lcase(value As String) As String
            Return Microsoft.VisualBasic.LCase(value)
        End Function
        ''' <summary>
        ''' Only the first character of the whole string is raised and the rest is lowered, so
        ''' "hELLO wORLD" gives "Hello world"; a Nothing argument throws at Length.
        ''' </summary>
        Public Function WCase(value As String) As String
            If value.Length = 0 Then Return ""
            Return Microsoft.VisualBasic.UCase(value.Substring(0, 1)) & Microsoft.VisualBasic.LCase(value.Substring(1))
        End Function
        'Konvertierungsfunktionen
        Public Function [Date](year As Double, month As Double, day As Double) As DateTime
            ' The Double arguments are rounded to Integer, and an invalid date such as month 13
            ' throws ArgumentOutOfRangeException.
            Dim oDate As DateTime = New DateTime(year, month, day)
            Return oDate
        End Function
        Public Function int(value As Double) As Double
            ' Int rounds toward negative infinity, so -2.5 gives -3.
            Return Microsoft.VisualBasic.Int(value)
        End Function
        Public Function round(value As Double) As Double
            ' Math.Round uses banker's rounding, so 2.5 gives 2 and 3.5 gives 4.
            Return Math.Round(value)
        End Function
        Public Function pc() As String
            Return Environment.MachineName
        End Function
        Public Function user() As String
            Return Environment.UserName
        End Function
        Public Function domain() As String
            Return Environment.UserDomainName
        End Function
        Public Function getactivediruser() As String
            Return GetActiveDirUserDetails(Environment.UserName)
        End Function
        Public Function LegalFileName(cName As String) As String
            Return MyTools.RemoveInvalidFileNameChars(cName)
        End Function
        Public Function LegalPathName(cName As String) As String
            Return MyTools.RemoveInvalidPathNameChars(cName)
        End Function

        ''' <summary>
        ''' Binds to the LDAP root of the machine's DNS domain, searches for the account name, and
        ''' returns "surname, given name". If no account matches, it returns an empty string. Any
        ''' exception, including a missing sn or GivenName value, is returned as its message text,
        ''' so the error text ends up in the field.
        ''' </summary>
        Private Function GetActiveDirUserDetails(ByVal userid As String) As String
            Dim strDomain As String = IPGlobalProperties.GetIPGlobalProperties().DomainName
            Try
                Dim myDirectory As DirectoryEntry
                myDirectory = New DirectoryEntry("LDAP://" + strDomain)
                Using myDirectory
                    Dim mySearcher As DirectorySearcher
                    mySearcher = New DirectorySearcher(myDirectory)
                    Using mySearcher
                        ' Escapes the LDAP filter special characters. The backslash is escaped
                        ' first so the escapes added afterwards are not escaped again; a Nothing
                        ' userid becomes an empty filter value.
                        Dim cFilterUser As String = If(userid, "").Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
                        mySearcher.Filter = "(samAccountName=" & cFilterUser & ")"
                        mySearcher.PropertiesToLoad.Add("GivenName")
                        mySearcher.PropertiesToLoad.Add("sn")
                        Dim result As SearchResult
                        result = mySearcher.FindOne
                        If result Is Nothing Then
                            Return ""
                        End If
                        Dim user As DirectoryEntry
                        user = result.GetDirectoryEntry
                        Using user
                            Return (user.Properties("sn").Value.ToString + ", " + user.Properties("GivenName").Value.ToString)
                        End Using
                    End Using
                End Using
            Catch e As Exception
                Return e.Message
            End Try
        End Function
#End Region

        ''' <summary>
        ''' Three modes: an empty name without a row clears the stored row, an empty name with a row
        ''' stores it, and a non-empty name reads a column. The name must not be Nothing, because
        ''' And evaluates both Length checks.
        ''' </summary>
        Public Shared Function GetViewerRow(cColName As String, Optional ByVal myRow As ArrayList = Nothing) As String
            Dim oLog = New ClsLog("GetViewerRow")
            oLog.Log("GetViewerRow", "Parameter", cColName)
            If myRow Is Nothing And cColName.Length = 0 Then
                oLog.Log("GetViewerRow", "Info", "löschen")
                oLog.WriteLog(Gurock.SmartInspect.SiAuto.Main, Nothing)
                oSetColl = Nothing
                Return Nothing
            ElseIf myRow IsNot Nothing And cColName.Length = 0 Then
                ' Clone copies only the list, so the stored list shares its string arrays with the
                ' caller.
                oSetColl = myRow.Clone
                oLog.Log("GetViewerRow", "Info", "setzen mit ...")
                ' Every entry must be a String() with at least two elements, otherwise the cast or
                ' index here throws.
                For Each oEntry As String() In myRow
                    oLog.Log("GetViewerRow", oEntry(0), oEntry(1))
                Next
                oLog.WriteLog(Gurock.SmartInspect.SiAuto.Main, Nothing)
                Return Nothing
            Else
                ' If no row has been stored, the query in GetDbStatic throws inside its Try and
                ' the not-found marker is returned.
                Dim cValue As String = GetDbStatic(cColName, oSetColl)
                oLog.Log("GetViewerRow", "Rückgabe", cValue)
                oLog.WriteLog(Gurock.SmartInspect.SiAuto.Main, Nothing)
                Return cValue
            End If
        End Function
        Private Shared Function GetDbStatic(cName As String, oMyDbRow As ArrayList) As String
            Try
                ' Matches column names case-insensitively and returns the first match when a name
                ' appears twice; for ("Name", "X"), a lookup of "name" gives "X".
                Dim oProp = (From oCol1 As String() In oMyDbRow Select oCol1 Where oCol1(0).ToUpper = cName.ToUpper).GetEnumerator()
                While oProp.MoveNext
                    Return oProp.Current(1)
                End While
            Catch ex As Exception

            End Try
            Return "Col_nicht_gefunden_" & cName
        End Function

        ''' <summary>
        ''' A call with a row stores it and returns the default marker. A call with an empty name
        ''' and no row clears the stored rows. If no row is stored yet and the name is non-empty,
        ''' the call returns an empty string and does not store any row passed with it.
        ''' </summary>
        Public Shared Function GetBomRow(cName As String, Optional ByVal oRow As Object = Nothing, Optional ByVal oProp As Inventor.PropertySets = Nothing) As String
            'Die Bezeichner im "Case" müssen die selben sein, wie in der Eigenschaft "Field" des Templates
            If oRow Is Nothing And cName.Length = 0 Then
                oRowIdw = Nothing
                oRowIam = Nothing
                oProps = Nothing
                Return Nothing
            ElseIf oRowIam Is Nothing And oRowIdw Is Nothing And cName.Length > 0 Then
                Return ""
            Else
                ' Default result; it is returned when registering a row, when no column matches,
                ' and when the IAM branch throws.
                GetBomRow = "Spalte nicht gefunden " & cName
                If oRow IsNot Nothing Then
                    ' A drawing parts-list row and an assembly BOM row are told apart by type
                    ' test; the property sets are kept only for a BOM row.
                    Dim Test1 As Inventor.PartsListRow = TryCast(oRow, Inventor.PartsListRow)
                    If Test1 IsNot Nothing Then
                        oRowIdw = Test1
                        [cType] = "IDW"
                        Exit Function
                    End If

                    Dim oTest2 As Inventor.BOMRow = TryCast(oRow, Inventor.BOMRow)
                    If oTest2 IsNot Nothing Then
                        oRowIam = oTest2
                        oProps = oProp
                        [cType] = "IAM"
                        Exit Function
                    End If
                End If

                ' If cType was never set, neither case matches and the default marker is returned.
                Select Case [cType]
                    Case "IDW"
                        Try
                            Select Case cName
                                Case "POS"

                                    GetBomRow = "Not Value for POS"
                                    For I = 1 To oRowIdw.Count
                                        Dim oCol = oRowIdw.Item(I).Parent.PartsListColumns.Item(I)
                                        If oCol.PropertyType = Inventor.PropertyTypeEnum.kItemPartsListProperty Then
                                            GetBomRow = oRowIdw.Item(I).Value.ToString
                                            Exit For
                                        End If
                                    Next
                                Case "ANZAHL"
                                    GetBomRow = "Not Value for ANZAHL"
                                    For I = 1 To oRowIdw.Count
                                        If oRowIdw.Item(I).Parent.PartsListColumns.Item(I).PropertyType = Inventor.PropertyTypeEnum.kQuantityPartsListProperty Then
                                            GetBomRow = oRowIdw.Item(I).Value.ToString
                                            Exit For
                                        End If
                                    Next
                                Case Else
                                    Try
                                        ' Other names are matched against the column titles
                                        ' case-insensitively, and the first matching column wins.
                                        For I = 1 To oRowIdw.Count
                                            Dim test As String = oRowIdw.Item(I).Parent.PartsListColumns.Item(I).Title.ToString
                                            ' The value is read before the title is compared, so
                                            ' an exception from any cell reached before the match
                                            ' ends the loop with the "Fehler IDW" text.
                                            Dim cTemp As String = oRowIdw.Item(I).Value.ToString()
                                            If test.ToUpper = cName.ToUpper Then
                                                GetBomRow = cTemp
                                                Exit For
                                            End If
                                        Next
                                    Catch ex As Exception
                                        GetBomRow = "Fehler IDW " & ex.Message
                                        ErrorCommon.Checkerror(ex, 0)
                                    End Try
                            End Select
                        Catch ex As Exception
                            ErrorCommon.Checkerror(ex, 0)
                        End Try
                    Case "IAM"
                        Try
                            Select Case cName
                                Case "POS"
                                    ' An assembly row returns item number, item quantity or total
                                    ' quantity directly; other names go to the stored property
                                    ' sets.
                                    GetBomRow = oRowIam.ItemNumber
                                Case "ANZAHL"
                                    GetBomRow = oRowIam.ItemQuantity.ToString
                                Case "GESAMT"
                                    GetBomRow = oRowIam.TotalQuantity.ToString
                                Case Else
                                    GetBomRow = GetPropertyStatic(cName, oProps)
                            End Select
                        Catch ex As Exception
                        End Try
                End Select
            End If
        End Function
        ''' <summary>
        ''' Uses the same set, clear and read modes as GetViewerRow; reading before any sets are
        ''' stored lets GetPropertyStatic fail on Nothing, and it returns a marker carrying the
        ''' exception message.
        ''' </summary>
        Public Shared Function GetProperty(cPropName As String, Optional ByVal oProps As Inventor.PropertySets = Nothing) As String
            If oProps Is Nothing And cPropName.Length = 0 Then
                oDocProps = Nothing
                Return Nothing
            ElseIf oProps IsNot Nothing And cPropName.Length = 0 Then
                oDocProps = oProps
                Return Nothing
            Else
                Return GetPropertyStatic(cPropName, oDocProps)
            End If
        End Function
        ''' <summary>
        ''' Scans every set and every property within it, comparing display names
        ''' case-insensitively; the first match in enumeration order wins.
        ''' </summary>
        Private Shared Function GetPropertyStatic(cName As String, ByVal oProps As Inventor.PropertySets) As String
            Dim oProp As Inventor.PropertySet
            Try
                For Each oProp In oProps
                    For Each myprop As Inventor.Property In oProp
                        If myprop.DisplayName.ToUpper = cName.ToUpper Then
                            Return myprop.Value.ToString()
                        End If
                    Next
                Next
            Catch ex As Exception
                ' The name is replaced with the exception message, so the returned marker shows
                ' the error instead of the property name.
                cName = ex.Message
            End Try
            Return "Property_nicht_gefunden_" & cName
        End Function
        ''' <summary>
        ''' Each parameter getter keeps its own cache, so user, model and general lookups can refer
        ''' to different documents at the same time.
        ''' </summary>
        Private Shared oParaUser As myInvLib.InvParaCls
        Private Shared oParaModel As myInvLib.InvParaCls
        Private Shared oPara As myInvLib.InvParaCls
        ''' <summary>
        ''' cArt "V" returns the value and "U" returns the unit. Any failure, including reading
        ''' before a document is stored, returns "#UNBEKANNT#".
        ''' </summary>
        Public Shared Function GetParameterUser(cPropName As String, Optional cArt As String = "V", Optional ByVal oDoc As Inventor.Document = Nothing) As String
            If oDoc Is Nothing And cPropName.Length = 0 Then
                oParaUser = Nothing
                Return Nothing
            ElseIf oDoc IsNot Nothing And cPropName.Length = 0 Then
                oParaUser = New myInvLib.InvParaCls(oDoc)
                Return Nothing
            Else
                Try
                    Select Case cArt
                        Case "V"
                            Return oParaUser.ReadUser(cPropName).Value
                        Case "U"
                            Return oParaUser.ReadUser(cPropName).Unit
                        Case Else
                            Return "#ART - UNBEKANNT#"
                    End Select
                Catch
                    Return "#UNBEKANNT#"
                End Try
            End If
        End Function
        Public Shared Function GetParameterModel(cPropName As String, Optional cArt As String = "V", Optional ByVal oDoc As Inventor.Document = Nothing) As String
            If oDoc Is Nothing And cPropName.Length = 0 Then
                oParaModel = Nothing
                Return Nothing
            ElseIf oDoc IsNot Nothing And cPropName.Length = 0 Then
                oParaModel = New myInvLib.InvParaCls(oDoc)
                Return Nothing
            Else
                Try
                    Select Case cArt
                        Case "V"
                            Return oParaModel.ReadModel(cPropName).Value
                        Case "U"
                            Return oParaModel.ReadModel(cPropName).Unit
                        Case Else
                            Return "#ART - UNBEKANNT#"
                    End Select
                Catch
                    Return "#UNBEKANNT#"
                End Try
            End If
        End Function
        Public Shared Function GetParameter(cPropName As String, Optional cArt As String = "V", Optional ByVal oDoc As Inventor.Document = Nothing) As String
            If oDoc Is Nothing And cPropName.Length = 0 Then
                oPara = Nothing
                Return Nothing
            ElseIf oDoc IsNot Nothing And cPropName.Length = 0 Then
                oPara = New myInvLib.InvParaCls(oDoc)
                Return Nothing
            Else
                Try
                    Select Case cArt
                        Case "V"
                            ' Looks up the parameter through InvParaCls's default member instead
                            ' of ReadUser or ReadModel.
                            Return oPara(cPropName).Value
                        Case "U"
                            Return oPara(cPropName).Unit
                        Case Else
                            Return "#ART - UNBEKANNT#"
                    End Select
                Catch
                    Return "#UNBEKANNT#"
                End Try
            End If
        End Function


    End Class
End Namespace
