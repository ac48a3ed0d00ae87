' Wraps one Inventor document's property sets so callers can read and write custom, design and
' summary properties by name or by property id. Writes are gated on a modifiability flag that the
' constructor computes once. Each accessor resolves its property set through GetCLSID, then reads
' either the expression or the value, and falls back to an empty or default string when the lookup
' fails. Writes send strings that start with "=" to Expression and all other strings to Value.
' Save and Restore snapshot and rewrite the title and the custom properties, while
' TransProps_from_Ref, Purge and MirrorProps copy, prune or duplicate custom properties under the
' control of an xmlEditHelper configuration table. ReadAllePropertys dumps the property sets of
' the running Inventor's active document into the active Excel sheet, moving a row and column
' cursor that is kept in fields.
Imports Inventor
Imports SpeedUp_Config.myLib

Namespace myInvLib
Public Class PropsCls

    Private Const lMsg As Boolean = False
    ''' <summary>
    ''' The document every property accessor works on; it is assigned only in the constructor, so an
    ''' instance stays tied to one document for its whole lifetime.
    ''' </summary>
    Private ReadOnly _oInvDoc As Inventor.Document = Nothing
    ''' <summary>
    ''' Set from the document's Parent in the constructor and overwritten by Connect2Inventor, which
    ''' attaches to whichever Inventor instance is running; ReadAllePropertys uses it to pick the
    ''' active document.
    ''' </summary>
    Private _oInvApp As Inventor.Application = Nothing

    ''' <summary>
    ''' Chooses what the getters return: Expression returns the property's expression text when it
    ''' is not Nothing and otherwise Value.ToString, while Value always returns Value.ToString.
    ''' </summary>
    Enum ValExpEnum
        Value = 1
        Expression = 2
    End Enum

    ''' <summary>
    ''' Selects which of the four property sets GetCLSID resolves; the string-keyed getter and
    ''' setter behind the default property always use Custom.
    ''' </summary>
    Enum PropertyArt
        Custom = 1
        Design = 2
        InvSum = 3
        DocSum = 4
    End Enum

    ''' <summary>
    ''' Member values are passed as property ids to ItemByPropId on the set that GetCLSID returns
    ''' for Design, so a member works only if that id exists in the document's set; DocSumEnum and
    ''' InvSumEnum are used the same way with their own sets.
    ''' </summary>
    Public Enum DesignEnum
        Erstellungsdatum = 4
        Bauteilnummer = 5
        Projekt = 7
        Kostenstelle = 9
        KontrolliertVon = 10
        DatumUeberpruefung = 11
        KonstruktionGenehmigtVon = 12
        DatumKonstruktionsgenehmigung = 13
        Benutzerstatus = 17
        Material = 20
        Bauteilrevision = 21
        WebVerknuepfungFuerKatalog = 23
        Bauteilsymbol = 28
        Bezeichnung = 29
        Zulieferer = 30
        Bauteiltyp = 31
        NamedesBauteiltyps = 32
        DatumProxyAktualisierung = 33
        FertigungGenehmigtVon = 34
        DatumFertigungsgenehmigung = 35
        Kosten = 36
        Norm = 37
        Konstrukteur = 41
        Ingenieur = 42
        Bevollmaechtigter = 43
        Hersteller = 48
        Sprache = 50
        AktualisierungenAufschieben = 51
        Kategorien = 56
        Bestandsnummer = 55
        MaterialderSchweißnaht = 57
        Masse = 58
        Flaeche = 59
        Volumen = 60
        Dichte = 61
        Blechbreite = 63
        Blechlaenge = 64
        Blechbereich = 65
    End Enum

    Public Enum DocSumEnum
        Kategorie = 2
        Manager = 14
        Firma = 15
    End Enum

    Public Enum InvSumEnum
        Titel = 2
        Thema = 3
        Autor = 4
        Schlüsselwörter = 5
        Kommentare = 6
        ZuletztGespeichertVon = 8
        Revisionsnummer = 9
        Miniaturansicht = 17
    End Enum

    ''' <summary>
    ''' Late-bound Excel application and active worksheet, both filled by Connect2Excel; every
    ''' export helper writes through _wksPart, so Connect2Excel must succeed before any of them
    ''' runs.
    ''' </summary>
    Private _oExcelApp As Object
    Private _wksPart As Object
    ''' <summary>
    ''' Write gate for all SetProperty overloads; it is ReadOnly and fixed in the constructor, so a
    ''' file made writable later still counts as read-only for this instance.
    ''' </summary>
    Private ReadOnly _isModifyable As Boolean

#Region "Sichern der Properties"
    ''' <summary>
    ''' Snapshot filled by Save and replayed by Restore; it stays Nothing until Save has run.
    ''' </summary>
    Private _oPrpLst As List(Of ClsPropertySet)
#End Region

#Region "Überführen aus anderen Propertysets"

    ''' <summary>
    ''' Export cursor in worksheet coordinates: each exported document starts at row 2 of the
    ''' current column, and afterwards the column moves 8 to the right. The values persist across
    ''' ReadAllePropertys calls on the same instance, so a second export continues to the right of
    ''' the first.
    ''' </summary>
    Private _nExcelCol As Long = 1
    Private _nExcelRow As Long = 2

#End Region

    ''' <summary>
    ''' Named values handed to the late-bound Excel Borders, LineStyle, Weight, ColorIndex and
    ''' ThemeColor members, because the sheet is driven through Object without typed Excel
    ''' constants.
    ''' </summary>
    Private Enum XlBordersIndex
        XlDiagonalDown = &H5
        XlDiagonalUp = &H6
        XlEdgeLeft = &H7
        XlEdgeTop = &H8
        XlEdgeBottom = &H9
        XlEdgeRight = &HA
        XlInsideVertical = &HB
        XlInsideHorizontal = &HC
    End Enum

    Private Enum Constants
        XlSolid = 1
        XlNone = -4142
        XlAutomatic = -4105
    End Enum

    Private Enum XlBorderWeight
        XlMedium = -4138
    End Enum

    Private Enum XlLineStyle
        XlContinuous = 1
    End Enum

    Private Enum XlThemeColor
        XlThemeColorDark1 = 1
        XlThemeColorLight2 = 4
    End Enum

    ''' <summary>
    ''' Starts _isModifyable from Inventor's IsModifiable and, when the file exists on disk,
    ''' replaces it with the inverse of the file's read-only attribute. A Nothing document throws
    ''' immediately, so every instance has a document.
    ''' </summary>
    Public Sub New(ByVal oDoc As Inventor.Document)
        If Not oDoc Is Nothing Then
            _oInvDoc = oDoc
            _oInvApp = CType(_oInvDoc.Parent, Inventor.Application)
            _isModifyable = oDoc.IsModifiable
            ' The file attribute wins over Inventor's flag: a modifiable document whose file is
            ' read-only gives False, and a document with no file on disk keeps IsModifiable.
            If System.IO.File.Exists(oDoc.FullFileName) Then
                Dim oFileInfo As New System.IO.FileInfo(oDoc.FullFileName)
                _isModifyable = Not oFileInfo.IsReadOnly
            End If
        Else
            Throw New System.Exception("InvProps: Keine Inventor Dokument übergeben")
        End If
    End Sub

    Public Sub Close()
    End Sub

    ''' <summary>
    ''' "Custom" und "Design"
    ''' </summary>
    ''' <param name="propertyName"></param>
    ''' <param name="eValExpr"></param>
    ''' <returns></returns>
    Default Property User(ByVal propertyName As String, Optional ByVal defaultWert As String = "", Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            ' Reads only from the custom set, by name; the optional default replaces the result
            ' when the property is missing or unreadable.
            Return GetProperty(propertyName, defaultWert, eValExpr)
        End Get

        Set(ByVal value As String)
            ' A Nothing or empty name is ignored; any other name is written to the custom set, and
            ' the property is created as text if it does not exist yet.
            If Not IsNothing(propertyName) Then
                If propertyName.Length > 0 Then
                    SetProperty(propertyName, value, PropertyArt.Custom)
                    Return
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Get and set resolve to the DesignEnum overloads, which address the design set by property
    ''' id; the setter never creates a property, so an id that is missing from the set is reported
    ''' through ErrorCommon.SendError and nothing is written.
    ''' </summary>
    Property Design(ByVal propertyName As PropsCls.DesignEnum, Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            Return GetProperty(propertyName, eValExpr)
        End Get
        Set(ByVal cWert As String)
            SetProperty(propertyName, cWert)
        End Set
    End Property


    ''' <summary>
    ''' Same pattern as Design, routed by enum type to the InvSum set.
    ''' </summary>
    Property InvSum(ByVal propertyName As PropsCls.InvSumEnum, Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            Return GetProperty(propertyName, eValExpr)
        End Get
        Set(ByVal cWert As String)
            SetProperty(propertyName, cWert)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Design, routed by enum type to the DocSum set.
    ''' </summary>
    Property DocSum(ByVal propertyName As PropsCls.DocSumEnum, Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            Return GetProperty(propertyName, eValExpr)
        End Get
        Set(ByVal cWert As String)
            SetProperty(propertyName, cWert)
        End Set
    End Property

    ''' <summary>
    ''' Exposes the flag from the constructor so callers can skip writes that the setters would
    ''' otherwise drop silently.
    ''' </summary>
    Public ReadOnly Property IsPropertyModifyable As Boolean
        Get
            Return _isModifyable
        End Get
    End Property

    ''' <summary>
    ''' Looks the property up by name and, if Item throws, adds it with the given value (converted
    ''' with CBool when lBool is set); an existing property is then updated. Errors, including a
    ''' CBool failure on text such as "yes", go to ErrorCommon.CheckError instead of back to the
    ''' caller.
    ''' </summary>
    Private Sub SetProperty(ByVal cName As String, ByVal cValue As String, ByVal cArt As PropertyArt, Optional ByVal lBool As Boolean = False)
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(cArt))
            ' This check comes after the set lookup, so a failing lookup reaches the error handler
            ' even when writing is disabled.
            If Not _isModifyable Then Exit Sub
            If IsNothing(oProps) Then Exit Sub
            Dim oProp As Inventor.Property
            Try
                oProp = oProps.Item(cName)
            Catch ex As Exception
                If lBool Then
                    oProp = oProps.Add(CBool(cValue), cName)
                Else
                    oProp = oProps.Add(cValue, cName)
                End If
            End Try

            ' Boolean properties are always rewritten. Text is written only when it differs from
            ' the current value: a value starting with "=", for example "=X", is assigned to
            ' Expression, and any other text is assigned to Value.
            If lBool Then
                oProp.Value = CBool(cValue)
            Else
                ' For a property that was just added with cValue, Value already equals cValue, so
                ' this comparison skips a second write.
                If Not oProp.Value = cValue Then
                    If cValue.StartsWith("=") Then
                        oProp.Expression = cValue
                    Else
                        oProp.Value = cValue
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorCommon.CheckError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same write rule as the name-based overload, but the property is fetched by id
    ''' and never created; the modifiable check runs before any access to the document.
    ''' </summary>
    Private Sub SetProperty(ByVal lName As DesignEnum, ByVal cValue As String)
        If Not _isModifyable Then Exit Sub
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Design))
            Dim oProp As Inventor.Property = oProps.ItemByPropId(lName)
            If Not oProp.Value = cValue Then
                If cValue.StartsWith("=") Then
                    oProp.Expression = cValue
                Else
                    oProp.Value = cValue
                End If
            End If
        Catch ex As Exception
            Debug.Print("SetProperty 2" & ex.Message)
            ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub

    Private Sub SetProperty(ByVal lName As InvSumEnum, ByVal cValue As String)
        If Not _isModifyable Then Exit Sub
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
            Dim oProp As Inventor.Property = oProps.ItemByPropId(lName)
            If Not oProp.Value = cValue Then
                If cValue.StartsWith("=") Then
                    oProp.Expression = cValue
                Else
                    oProp.Value = cValue
                End If
            End If
        Catch ex As Exception
            Debug.Print("SetProperty 3" & ex.Message)
            ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub

    Private Sub SetProperty(ByVal lName As DocSumEnum, ByVal cValue As String)
        If Not _isModifyable Then Exit Sub
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.DocSum))
            Dim oProp As Inventor.Property = oProps.ItemByPropId(lName)
            If Not oProp.Value = cValue Then
                If cValue.StartsWith("=") Then
                    oProp.Expression = cValue
                Else
                    oProp.Value = cValue
                End If
            End If
        Catch ex As Exception
            Debug.Print("SetProperty 4" & ex.Message)
            ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub

    ''' <summary>
    ''' Any failure inside the lookup, such as a missing name or a Nothing Value, lands in the catch
    ''' and yields cDefValue, or "" when no default was given.
    ''' </summary>
    Private Function GetProperty(ByVal cName As String, ByVal cDefValue As String, ByVal eValExpr As ValExpEnum) As String
        Dim cRet As String
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            Dim oProp As Inventor.Property = oProps.Item(cName)
            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    cRet = oProp.Expression
                Else
                    cRet = oProp.Value.ToString
                End If
            Else
                cRet = oProp.Value.ToString
            End If
        Catch ex As Exception
            If cDefValue.Length > 0 Then
                cRet = cDefValue
            Else
                cRet = ""
            End If
        End Try
        Return cRet
    End Function

    ''' <summary>
    ''' Id-based read on the design set; unlike the name-based overload it has no default, so every
    ''' failure returns "".
    ''' </summary>
    Private Function GetProperty(ByVal lName As DesignEnum, ByVal eValExpr As ValExpEnum) As String
        Dim cRet As String
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Design))
            Dim oProp As Inventor.Property = oProps.ItemByPropId(lName)
            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    cRet = oProp.Expression
                Else
                    cRet = oProp.Value.ToString
                End If
            Else
                cRet = oProp.Value.ToString
            End If
        Catch ex As Exception
            cRet = ""
        End Try
        Return cRet
    End Function

    ''' <summary>
    ''' Id-based read on the InvSum set; every failure returns "".
    ''' </summary>
    Private Function GetProperty(ByVal lName As InvSumEnum, ByVal eValExpr As ValExpEnum) As String
        Dim cRet As String
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
            Dim oProp As Inventor.Property = oProps.ItemByPropId(lName)
            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    cRet = oProp.Expression
                Else
                    cRet = oProp.Value.ToString
                End If
            Else
                cRet = oProp.Value.ToString
            End If
        Catch ex As Exception
            cRet = ""
        End Try
        Return cRet
    End Function

    ''' <summary>
    ''' Id-based read on the DocSum set; every failure returns "".
    ''' </summary>
    Private Function GetProperty(ByVal lName As DocSumEnum, ByVal eValExpr As ValExpEnum) As String
        Dim cRet As String
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.DocSum))
            Dim oProp As Inventor.Property = oProps.ItemByPropId(lName)
            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    cRet = oProp.Expression
                Else
                    cRet = oProp.Value.ToString
                End If
            Else
                cRet = oProp.Value.ToString
            End If
        Catch ex As Exception
            cRet = ""
        End Try
        Return cRet
    End Function

    ''' <summary>
    ''' Converts the custom property's Value with CBool; a missing property or a value that CBool
    ''' rejects, for example the text "abc", returns False, so False cannot tell an absent flag from
    ''' a false one.
    ''' </summary>
    Public Function GetBoolProperty(ByVal cName As String) As Boolean
        Dim lRet As Boolean
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            Dim oProp As Inventor.Property = oProps.Item(cName)
            lRet = CBool(oProp.Value)
        Catch ex As Exception
            lRet = False
        End Try
        Return lRet
    End Function

    ''' <summary>
    ''' Returns True only if the property exists and its Value can be turned into a string; a
    ''' property whose Value is Nothing makes ToString throw and is reported as absent.
    ''' </summary>
    Public Function IsProperty(ByVal cName As String) As Boolean
        Dim lRet As Boolean
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            Dim oProp As Inventor.Property = oProps.Item(cName)
            lRet = True
            Dim cWert As String = oProp.Value.ToString
        Catch ex As Exception
            lRet = False
        End Try
        Return lRet
    End Function

    ''' <summary>
    ''' Deletes by name from the custom set; a missing name or a failed delete is swallowed, so the
    ''' caller gets no signal either way.
    ''' </summary>
    Public Sub DelProperty(ByVal cName As String)
        Try
            Dim oProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            oProps.Item(cName).Delete()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any earlier snapshot with the Title from the InvSum set plus every custom property,
    ''' tagged "SUM" or "USER". For each entry it keeps the Expression text when that starts with
    ''' "=", and otherwise Value as a string. Exceptions propagate, because there is no Try.
    ''' </summary>
    Public Sub Save()
        _oPrpLst = New List(Of ClsPropertySet)
        Dim oSumProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
        Dim oTitle As Inventor.Property = oSumProps.Item("Title")
        _oPrpLst.Add(New ClsPropertySet("SUM", oTitle.Name, If(oTitle.Expression.StartsWith("="), oTitle.Expression, CStr(oTitle.Value))))
        Dim oUserProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
        For Each oProp As Inventor.Property In oUserProps
            _oPrpLst.Add(New ClsPropertySet("USER", oProp.Name, If(oProp.Expression.StartsWith("="), oProp.Expression, CStr(oProp.Value))))
        Next
    End Sub

    Public Sub Restore()
        Dim oUserProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
        Dim oSumProps As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
        ' Requires a prior Save, because with _oPrpLst still Nothing the loop throws. Entries are
        ' written back by name, so a custom property deleted after Save makes Item throw and stops
        ' the loop; properties added after Save are left untouched.
        For Each oPrp As ClsPropertySet In _oPrpLst
            Select Case oPrp.Typ
                Case "USER"
                    Dim oProp As Inventor.Property = oUserProps.Item(oPrp.Name)
                    If oPrp.Wert.StartsWith("=") Then
                        oProp.Expression = oPrp.Wert
                    Else
                        oProp.Value = oPrp.Wert
                    End If
                Case "SUM"
                    ' The "SUM" entry always targets Title, whatever Name was stored.
                    Dim oProp As Inventor.Property = oSumProps.Item("Title")
                    If oPrp.Wert.StartsWith("=") Then
                        oProp.Expression = oPrp.Wert
                    Else
                        oProp.Value = oPrp.Wert
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Sucht die property  "ZZZ_TRANSPROPS_FROM_REF:"Value"="ON"" und übersetzt alle properties aus dem referenzierten Modell
    ''' </summary>
    ''' <param name="myStdDb"></param>
    ''' <remarks></remarks>
    Public Sub TransProps_from_Ref(ByVal myStdDb As xmlEditHelper)
        Try
            ' True when the configuration holds a ZZZ_TRANSPROPS_FROM_REF table; it switches
            ' between copying every custom property and copying only a listed subset.
            Dim lCfgTable As Boolean = myStdDb.Cfg_Table_Chk("ZZZ_TRANSPROPS_FROM_REF")

            ' Late binding on _oInvDoc requires a drawing. The source model is the document
            ' referenced by the first view of the first sheet, and a drawing without sheets or
            ' views ends in the catch.
            Dim oShet As Sheet = CObj(_oInvDoc).Sheets(1)
            Dim oPart As Document = oShet.DrawingViews(1).ReferencedDocumentDescriptor.ReferencedDocument
            Dim oPrps As PropertySet

            ' Project Part Number aus dem User Property ReferenzPart aktualisieren
            oPrps = oPart.PropertySets.Item("{32853F0F-3444-11D1-9E93-0060B03C1CA6}")
            ' The Part Number is read from the model's set that has the same id GetCLSID returns
            ' for Design, and is written as text into the drawing's set with that id.
            SetIdwProperty(_oInvDoc, "Part Number", oPrps.Item("Part Number").Value.ToString, False, "{32853F0F-3444-11D1-9E93-0060B03C1CA6}")

            Dim myPropLst As New List(Of myPropStruktur)
            If Not lCfgTable Then
                Tools.SendToInfoWnd("Alle Properties aus Referenzfile übertragen")

                Dim myRefProp As myPropStruktur
                ' Collects every custom property of the model; values are converted to strings, so
                ' numeric, date or boolean values arrive in the drawing as text.
                For Each oProp As Inventor.Property In oPart.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    myRefProp.cName = oProp.Name
                    myRefProp.cWert = oProp.Value.ToString
                    ' myPropStruktur is a Structure, so Add stores a copy, and reusing the one
                    ' variable for every property does not overwrite earlier entries.
                    myPropLst.Add(myRefProp)
                Next
            Else
                Tools.SendToInfoWnd("Properties aus Tabelle übertragen")

                ' Filter list read from the table; properties are matched by DisplayName but
                ' stored and written under Name.
                Dim myArr As ArrayList = myStdDb.ReadXmlArray1("ZZZ_TRANSPROPS_FROM_REF")
                Dim myRefProp As myPropStruktur
                For Each oProp As Inventor.Property In oPart.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    If myArr.Contains(oProp.DisplayName) Then
                        myRefProp.cName = oProp.Name
                        myRefProp.cWert = oProp.Value.ToString
                        myPropLst.Add(myRefProp)
                    End If
                Next
            End If

            '20240502
            For Each myRefProp As myPropStruktur In myPropLst
                ' Each collected pair is written into the drawing's custom set and created there
                ' if missing; a failure inside SetIdwProperty is handled there, and the loop
                ' continues.
                SetIdwProperty(_oInvDoc, myRefProp.cName, myRefProp.cWert, False, "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
            Next

        Catch ex As System.Exception
            ErrorCommon.CheckError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every custom property whose DisplayName is not in the ZZZ_DONOT_PURGE_PROPERTIES
    ''' list. This happens only when that table exists and either it contains the entry "AUTO" or
    ''' lManuel is True; without the table nothing is deleted. Example: the list {"AUTO","Kunde"}
    ''' with custom properties "Kunde" and "Tmp" removes only "Tmp".
    ''' </summary>
    Public Sub Purge(ByVal myStdDb As xmlEditHelper, Optional ByVal lManuel As Boolean = False)
        Try
            '20240502
            Dim lCfgTable As Boolean = myStdDb.Cfg_Table_Chk("ZZZ_DONOT_PURGE_PROPERTIES")
            If lCfgTable Then
                Dim myList As ArrayList = myStdDb.ReadXmlArray1("ZZZ_DONOT_PURGE_PROPERTIES")
                If myList.Contains("AUTO") Or lManuel Then
                    ' Names are gathered first and deleted in a second loop, so the property set
                    ' is not changed while it is being enumerated.
                    Dim cDelLst As New List(Of String)
                    For Each oProp As Inventor.Property In _oInvDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                        If Not myList.Contains(oProp.DisplayName) Then
                            cDelLst.Add(oProp.DisplayName)
                        End If
                    Next
                    For Each cDelName As String In cDelLst
                        DelProperty(cDelName)
                    Next
                End If
            End If
        Catch ex As System.Exception
            ErrorCommon.CheckError(ex, clsSimplDump.dump.LibSpeedup)

        End Try
    End Sub

    ''' <summary>
    ''' Erwartet übergeben "AnderesProp", "UserProp"
    ''' </summary>
    ''' <param name="aMirrorPropList"></param>
    ''' <remarks></remarks>
    Public Sub MirrorProps(ByVal aMirrorPropList As List(Of String()))
        Try
            ' Each array is {source, target}, both custom property names: the source Value (as
            ' text, or "" if missing) is written to the target, which is created if absent. For
            ' example, {"A","B"} with A = "10" sets B to "10". An array shorter than two elements
            ' throws, and the outer catch skips all remaining pairs.
            For Each aProp() As String In aMirrorPropList
                SetProperty(aProp(1), GetProperty(aProp(0), "", ValExpEnum.Value), PropertyArt.Custom)
            Next
        Catch ex As System.Exception
            ErrorCommon.CheckError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub

    ''' <summary>
    ''' Name and text value of one property being carried from the referenced model to the drawing.
    ''' </summary>
    Public Structure myPropStruktur
        Dim cName As String
        Dim cWert As String
    End Structure


#Region "nur fpr IDW"


    ''' <summary>
    ''' Name-based write like the private SetProperty, but on any drawing and on any property set
    ''' given by id, defaulting to the custom set, and without the modifiable check; creating a
    ''' missing property and the "=" rule work the same way.
    ''' </summary>
    Public Sub SetIdwProperty(ByVal oDoc As DrawingDocument, ByVal cName As String, ByVal cValue As String, ByVal lBool As Boolean, Optional cPropTyp As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
        Try
            Dim oProps As PropertySet = oDoc.PropertySets.Item(cPropTyp)
            Dim oProp As Inventor.Property
            Try
                oProp = oProps.Item(cName)
            Catch ex As Exception
                If lBool Then
                    Dim lValue As Boolean = CBool(cValue)
                    oProp = oProps.Add(lValue, cName)
                Else
                    oProp = oProps.Add(cValue, cName)
                End If
            End Try

            If lBool Then
                Dim lValue As Boolean = CBool(cValue)
                oProp.Value = lValue
            Else
                If Not oProp.Value = cValue Then
                    If cValue.StartsWith("=") Then
                        oProp.Expression = cValue
                    Else
                        oProp.Value = cValue
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorCommon.CheckError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub
#End Region

#Region "Export"

    ''' <summary>
    ''' Attaches to an already running Excel through the running-object lookup, takes its active
    ''' sheet as the export target, and turns alerts off for the later writes. If no Excel is
    ''' running, it shows a message box and returns False.
    ''' </summary>
    Private Function Connect2Excel() As Boolean
        Try
            _oExcelApp = System.Runtime.InteropServices.Marshal.GetActiveObject("Excel.Application")
            _oExcelApp.Visible = True
            _oExcelApp.UserControl = True
            _oExcelApp.DisplayAlerts = False
            _wksPart = _oExcelApp.ActiveSheet
            Connect2Excel = True
        Catch
            MessageBox.Show( _
                "Excel not found - please start Excel and load the Translation Sheet!", _
                "Fehler ...", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Connect2Excel = False
        End Try
    End Function
    ''' <summary>
    ''' Attaches to the running Inventor and replaces _oInvApp; on failure it returns False silently
    ''' and leaves _oInvApp as it was.
    ''' </summary>
    Private Function Connect2Inventor() As Boolean
        Connect2Inventor = False
        Try
            _oInvApp = CType(System.Runtime.InteropServices.Marshal.GetActiveObject("Inventor.Application"), Inventor.Application)
            Connect2Inventor = True
            _oInvApp.Visible = True
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Erwartet CLSID
    ''' </summary>
    ''' <param name="cArt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCLSID(ByVal cArt As PropertyArt) As String
        ' Any PropertyArt value outside the four cases returns "", which callers pass straight to
        ' PropertySets.Item.
        GetCLSID = ""
        Select Case cArt
            Case PropertyArt.Custom
                Return "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"
            Case PropertyArt.InvSum
                Return "{F29F85E0-4FF9-1068-AB91-08002B27B3D9}"
            Case PropertyArt.Design
                Return "{32853F0F-3444-11D1-9E93-0060B03C1CA6}"
            Case PropertyArt.DocSum
                Return "{D5CDD502-2E9C-101B-9397-08002B2CF9AE}"
        End Select
    End Function

    ''' <summary>
    ''' Macht bei allen DokuArten schon eine Ausgabe nach Excel
    ''' </summary>
    ''' <remarks></remarks>
    Sub ReadAllePropertys()
        ' Exports from the application's active document, not from the document passed to the
        ' constructor. An assembly writes itself and then each document in ReferencedDocuments;
        ' parts and drawings write only themselves; other document types produce nothing.
        Try
            If Connect2Inventor() = False Then
                MessageBox.Show("No Inventor, no iProperties")
                Exit Sub
            End If
            If Connect2Excel() = False Then
                MessageBox.Show("No Inventor, no iProperties")
                Exit Sub
            End If

            Dim doc As Inventor.Document = _oInvApp.ActiveDocument
            If doc.Type = Inventor.ObjectTypeEnum.kAssemblyDocumentObject Then
                EineDateiNachExcel(doc)
                For Each oDoc As Inventor.Document In doc.ReferencedDocuments
                    EineDateiNachExcel(oDoc)
                Next
            End If
            If doc.Type = Inventor.ObjectTypeEnum.kPartDocumentObject Then
                EineDateiNachExcel(doc)
            End If
            If doc.Type = Inventor.ObjectTypeEnum.kDrawingDocumentObject Then
                EineDateiNachExcel(doc)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one document as a block seven columns wide, starting at the cursor. The block holds a
    ''' title, the file name, a table with one row per property set, and then, for each set, a
    ''' six-line framed header followed by one row per property. Starting at row 2, the first set
    ''' row lands on row 9, after the title on 2, the file name on 4, the overview title on 6 and
    ''' the column titles on 8.
    ''' </summary>
    Private Sub EineDateiNachExcel(myInvDoc As Inventor.Document)
        ZeileBlau(Me._nExcelRow, Me._nExcelCol)
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol).value = "Datei - Informationen"
        Me._nExcelRow += 2

        ZeileGrau(Me._nExcelRow, Me._nExcelCol)
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 0).value = "Dateiname"
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 1).value = myInvDoc.FullFileName
        Me._nExcelRow += 2

        ZeileBlau(Me._nExcelRow, Me._nExcelCol)
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 0).value = "Übersicht Propertisets"
        Me._nExcelRow += 2

        ZeileGrau(Me._nExcelRow, Me._nExcelCol)
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 0).value = "DisplayName"
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 1).value = "Name"
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 2).value = "InternalName"
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 3).value = "Count"
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 4).value = "Dirty"
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 5).value = "Type"
        Me._nExcelRow += 1

        For Each oPropSet As Inventor.PropertySet In myInvDoc.PropertySets
            ZeileGrau(Me._nExcelRow, Me._nExcelCol)
            _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 0).value = oPropSet.DisplayName
            _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 1).value = oPropSet.Name
            _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 2).value = oPropSet.InternalName
            _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 3).value = oPropSet.Count.ToString
            _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 4).value = oPropSet.Dirty.ToString
            _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 5).value = oPropSet.Type.ToString
            Me._nExcelRow += 1
        Next
        Me._nExcelRow += 2


        ZeileBlau(Me._nExcelRow, Me._nExcelCol)
        _wksPart.Cells(Me._nExcelRow, Me._nExcelCol).value = "Übersicht der einzelnen Propertisets"
        Me._nExcelRow += 2
        For Each oPropSet As Inventor.PropertySet In myInvDoc.PropertySets
            StrichOben(Me._nExcelRow, Me._nExcelCol)
            ZeileGrau(Me._nExcelRow, Me._nExcelCol)
            _wksPart.Cells(Me._nExcelRow + 0, Me._nExcelCol + 0).value = "DisplayName"
            _wksPart.Cells(Me._nExcelRow + 0, Me._nExcelCol + 1).value = oPropSet.DisplayName
            ZeileGrau(Me._nExcelRow + 1, Me._nExcelCol)
            _wksPart.Cells(Me._nExcelRow + 1, Me._nExcelCol + 0).value = "Name"
            _wksPart.Cells(Me._nExcelRow + 1, Me._nExcelCol + 1).value = oPropSet.Name
            ZeileGrau(Me._nExcelRow + 2, Me._nExcelCol)
            _wksPart.Cells(Me._nExcelRow + 2, Me._nExcelCol + 0).value = "InternalName"
            _wksPart.Cells(Me._nExcelRow + 2, Me._nExcelCol + 1).value = oPropSet.InternalName
            ZeileGrau(Me._nExcelRow + 3, Me._nExcelCol)
            _wksPart.Cells(Me._nExcelRow + 3, Me._nExcelCol + 0).value = "Count"
            _wksPart.Cells(Me._nExcelRow + 3, Me._nExcelCol + 1).value = oPropSet.Count.ToString
            ZeileGrau(Me._nExcelRow + 4, Me._nExcelCol)
            _wksPart.Cells(Me._nExcelRow + 4, Me._nExcelCol + 0).value = "Dirty"
            _wksPart.Cells(Me._nExcelRow + 4, Me._nExcelCol + 1).value = oPropSet.Dirty.ToString
            ZeileGrau(Me._nExcelRow + 5, Me._nExcelCol)
            _wksPart.Cells(Me._nExcelRow + 5, Me._nExcelCol + 0).value = "Type"
            _wksPart.Cells(Me._nExcelRow + 5, Me._nExcelCol + 1).value = oPropSet.Type.ToString
            StrichUnten(Me._nExcelRow + 5, Me._nExcelCol)
            ' The header fills six rows, so adding 7 leaves one blank row before the property
            ' rows.
            Me._nExcelRow += 7

            For Each oProp As Inventor.Property In oPropSet
                _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 0).value = oProp.DisplayName
                _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 1).value = oProp.Name
                ' A failing Expression read leaves the cell empty instead of aborting the export.
                Try
                    _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 2).value = oProp.Expression.ToString()
                Catch
                End Try
                _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 3).value = oProp.Dirty.ToString
                _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 4).value = oProp.Type.ToString
                _wksPart.Cells(Me._nExcelRow, Me._nExcelCol + 5).value = oProp.PropId.ToString

                Me._nExcelRow += 1
            Next
            Me._nExcelRow += 1
        Next
        ' Groups the block's seven columns, moves the cursor 8 columns right so one empty column
        ' separates blocks, and resets the row. For example, the first document fills A:G and the
        ' next one starts at column 9, which is I.
        _wksPart.Columns( _
                Num2Char(Me._nExcelCol) & ":" & _
                Num2Char(Me._nExcelCol + 6)).Columns.Group()
        Me._nExcelCol += 8
        Me._nExcelRow = 2

    End Sub

    ''' <summary>
    ''' Clears the diagonal and left borders across columns nCol to nCol+6 of one row and draws a
    ''' medium continuous top edge. For example, nCol 9 and nRow 4 give the range "I4:O4".
    ''' </summary>
    Private Sub StrichOben(nRow As Long, nCol As Long)
        Dim oRange As Object = _wksPart.Range( _
                Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
        With oRange
            With .Borders(XlBordersIndex.XlDiagonalDown)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlDiagonalUp)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlEdgeLeft)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlEdgeTop)
                .LineStyle = XlLineStyle.XlContinuous
                .ColorIndex = Constants.XlAutomatic
                .TintAndShade = 0
                .Weight = XlBorderWeight.XlMedium
            End With
        End With
        oRange = Nothing
    End Sub
    ''' <summary>
    ''' Same as StrichOben, but the medium line goes on the bottom edge, closing the six-row header.
    ''' </summary>
    Private Sub StrichUnten(nRow As Long, nCol As Long)
        Dim oRange As Object = _wksPart.Range( _
                Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
        With oRange
            With .Borders(XlBordersIndex.XlDiagonalDown)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlDiagonalUp)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlEdgeLeft)
                .LineStyle = Constants.XlNone
            End With

            With .Borders(XlBordersIndex.XlEdgeBottom)
                .LineStyle = XlLineStyle.XlContinuous
                .ColorIndex = Constants.XlAutomatic
                .TintAndShade = 0
                .Weight = XlBorderWeight.XlMedium
            End With
        End With
        oRange = Nothing
    End Sub
    ''' <summary>
    ''' Removes the bottom, right and inner borders of the seven-cell row and fills it solid with
    ''' the XlThemeColorDark1 theme color at the given tint; it is used for captions and header
    ''' rows.
    ''' </summary>
    Private Sub ZeileGrau(nRow As Long, nCol As Long)
        Dim oRange As Object = _wksPart.Range( _
                Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
        With oRange
            With .Borders(XlBordersIndex.XlEdgeBottom)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlEdgeRight)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlInsideVertical)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlInsideHorizontal)
                .LineStyle = Constants.XlNone
            End With
            With .Interior

                .Pattern = Constants.XlSolid
                .PatternColorIndex = Constants.XlAutomatic
                .ThemeColor = XlThemeColor.XlThemeColorDark1
                .TintAndShade = -0.0499893185216834
                .PatternTintAndShade = 0
            End With
        End With
        oRange = Nothing
    End Sub
    ''' <summary>
    ''' Same as ZeileGrau, but with the XlThemeColorLight2 theme color and a different tint; it is
    ''' used for section titles.
    ''' </summary>
    Private Sub ZeileBlau(nRow As Long, nCol As Long)
        Dim oRange As Object = _wksPart.Range( _
                Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
        With oRange
            With .Borders(XlBordersIndex.XlEdgeBottom)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlEdgeRight)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlInsideVertical)
                .LineStyle = Constants.XlNone
            End With
            With .Borders(XlBordersIndex.XlInsideHorizontal)
                .LineStyle = Constants.XlNone
            End With
            With .Interior
                .Pattern = Constants.XlSolid
                .PatternColorIndex = Constants.XlAutomatic
                .ThemeColor = XlThemeColor.XlThemeColorLight2
                .TintAndShade = 0.599963377788629
                .PatternTintAndShade = 0
            End With
        End With
        oRange = Nothing
    End Sub
    ''' <summary>
    ''' Gets the column letters from Excel: the relative address of a whole column is "A:A" for
    ''' column 1 or "AA:AA" for column 27, and the text before the colon is returned.
    ''' </summary>
    Private Function Num2Char(ByVal nCol As Long) As String
        Dim cRet As String = _wksPart.Columns(nCol).Address(False, False)
        Return cRet.Substring(0, cRet.IndexOf(":", StringComparison.Ordinal))
    End Function


#End Region

End Class
End Namespace
