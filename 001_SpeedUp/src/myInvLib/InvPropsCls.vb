' Wraps one Inventor document so that its custom, Design, InvSum and DocSum property sets can be
' read and written as strings. GetCLSID picks the set by GUID, and a property is found by name or
' by the property ID taken from the enums. Reads fail soft and return a default or an empty
' string. Writes compare first and throw only when a change is needed on a document that
' _isModifyable marks read-only. Save must run before Restore, because the snapshot list they
' share is created only in Save. Further methods copy properties from a drawing's referenced model
' into the drawing, purge or mirror custom properties, and dump every property set of the active
' Inventor document into the running Excel sheet through a shared row/column cursor.
Imports Inventor
Imports System.Runtime.InteropServices
Imports System.IO

Namespace myInvLib
''' <summary>  Class to read and write Inventor and custom iProperies </summary>
Public Class InvPropsCls
    ''' <summary>
    ''' Tells the getters whether to return a formula's expression text or its evaluated value.
    ''' </summary>
    Public Enum ValExpEnum
        Value = 1
        Expression = 2
    End Enum
    ''' <summary>
    ''' Selects a property set; GetCLSID turns each member into that set's GUID.
    ''' </summary>
    Public Enum PropertyArt
        Custom = 1
        Design = 2
        InvSum = 3
        DocSum = 4
    End Enum
    ''' <summary>
    ''' Members are property IDs passed to ItemByPropId on the set GetCLSID returns for InvSum, not
    ''' positions within the set.
    ''' </summary>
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
    ''' Property IDs for the DocSum set, used through ItemByPropId in the same way as InvSumEnum.
    ''' </summary>
    Public Enum DocSumEnum
        Kategorie = 2
        Manager = 14
        Firma = 15
    End Enum

    ''' <summary>
    ''' Property IDs for the Design set; the enum type of the argument also selects the matching
    ''' GetProperty/SetProperty overload, so Design(...) only reaches the Design set.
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
    ''' <summary>
    ''' Raw numbers written into late-bound Excel properties (LineStyle, ColorIndex, Pattern) by the
    ''' formatting helpers.
    ''' </summary>
    Private Enum Constants
        XlSolid = 1
        XlNone = -4142
        XlAutomatic = -4105
    End Enum

    ''' <summary>
    ''' The document that most instance methods work on; SetIdwProperty, the transfer methods and
    ''' ReadAllePropertys instead use documents passed in or fetched from the application.
    ''' </summary>
    Private ReadOnly _oInvDoc As Document
    ''' <summary>
    ''' Set from the document's Parent in New; Connect2Inventor later overwrites it with the running
    ''' Inventor instance.
    ''' </summary>
    Private _oInvApp As Inventor.Application
    ''' <summary>
    ''' Late-bound Excel objects filled by Connect2Excel; only the export and formatting code uses
    ''' them.
    ''' </summary>
    Private _oExcelApp As Object
    Private _wksPart As Object
    ''' <summary>
    ''' Fixed in New; the SetProperty overloads check it before adding or changing a property.
    ''' </summary>
    Private ReadOnly _isModifyable As Boolean

    ''' <summary>
    ''' Snapshot that Save fills and Restore replays; it stays Nothing until Save has run.
    ''' </summary>
    Private _oPrpLst As List(Of ClsPropertySet)
    ''' <summary>
    ''' Write cursor into the Excel sheet: the column of the current document block starts at 1, and
    ''' the row is reset to 2 for each new block.
    ''' </summary>
    Private _nExcelCol As Long
    Private _nExcelRow As Long

    ''' <summary>
    ''' A Nothing document throws, so _oInvDoc is never Nothing after construction. The read-only
    ''' state comes first from Inventor's IsModifiable and is then replaced by the file's read-only
    ''' attribute whenever the file exists on disk. For a saved file the attribute therefore decides
    ''' in both directions.
    ''' </summary>
    Public Sub New(ByVal oDoc As Document)
        _oInvDoc = Nothing
        _oInvApp = Nothing
        _nExcelCol = 1
        _nExcelRow = 2
        If oDoc IsNot Nothing Then
            _oInvDoc = oDoc
            _oInvApp = _oInvDoc.Parent
            _isModifyable = oDoc.IsModifiable
            If System.IO.File.Exists(oDoc.FullFileName) Then
                Dim finfo As New FileInfo(oDoc.FullFileName)
                _isModifyable = Not finfo.IsReadOnly
            End If
        Else
            Throw New Exception("InvProps: Keine Inventor Dokument übergeben")
        End If
    End Sub

    Public Sub Close()
    End Sub
    ''' <summary> read all properties of Document </summary>
    ''' <value>Custom Property    =^=User or Custom
    ''' Inventor iProperty   besser InvSum
    ''' Design iProperty     besser Design
    ''' </value>
    ''' <returns> Value:  Path+Name; Expression: erstellungsdatum & "_" & kategorie & "_" & pfadName</returns>
    ''' <remarks>      
    ''' Wenn eValExpr = Expression gebraucht wird und Custom Property verwendet wird, ist es schon von Vorteil zu sehen, was in der Datei steht.
    '''         Aus Performance Gründen gibt es bei den Custom Property keine Expr und nur ValType=string. Somit werden auch ByRef Befehle schneller laufen
    '''         Das bedeutet das man weiß was da zurück kommt 
    '''         und diesen dann noch parsen und anders auswerten muss
    '''                        </remarks>
    Default Public Property User(ByVal propertyName As String, Optional ByVal defaultWert As String = "", Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            ' Reads only the custom set. With the default Expression mode a formula comes back as
            ' its "=" text, otherwise the value as a string, and any failure returns defaultWert.
            Return GetProperty(propertyName, defaultWert, eValExpr)
        End Get
        Set(Wert As String)
            ' A Nothing or empty name is ignored silently, so User("") never creates a property;
            ' real names go to the custom-set SetProperty as plain strings.
            If Not IsNothing(propertyName) Then
                If propertyName.Length > 0 Then   ' Gut dass nur der dummy Eintrag new Element nicht geht
                    SetProperty(propertyName, Wert, PropertyArt.Custom)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Design, InvSum and DocSum pass their enum straight through, and overload resolution on the
    ''' enum type picks the GetProperty/SetProperty that opens the matching set.
    ''' </summary>
    Public Property Design(ByVal propertyName As DesignEnum, Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            Return GetProperty(propertyName, eValExpr)
        End Get
        Set(cWert As String)
            SetProperty(propertyName, cWert)
        End Set
    End Property
    Public Property InvSum(ByVal propertyName As InvSumEnum, Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            Return GetProperty(propertyName, eValExpr)
        End Get
        Set(cWert As String)
            SetProperty(propertyName, cWert)
        End Set
    End Property
    Public Property DocSum(ByVal propertyName As DocSumEnum, Optional ByVal eValExpr As ValExpEnum = ValExpEnum.Expression) As String
        Get
            Return GetProperty(propertyName, eValExpr)
        End Get
        Set(cWert As String)
            SetProperty(propertyName, cWert)
        End Set
    End Property
    ''' <summary>
    ''' Reports the state fixed in New; a later change to the file's attribute is not seen.
    ''' </summary>
    ReadOnly Property IsPropertyModifyable() As Boolean
        Get
            Return _isModifyable
        End Get
    End Property
    ''' <summary>
    ''' Custom-set writer. A missing property is created with the value (as a Boolean when lBool is
    ''' set) if the file is modifiable; otherwise it throws. A Boolean is then always assigned. A
    ''' string is compared first, so an unchanged value causes no write and raises no read-only
    ''' error.
    ''' </summary>
    Private Sub SetProperty(ByVal cName As String, ByVal cValue As String, ByVal cArt As PropertyArt, Optional lBool As Boolean = False)
        Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(cArt))
        ' If the set is Nothing, the write is skipped without an error.
        If Not oPrpSet Is Nothing Then
            Dim oProp As Inventor.Property
            Try
                ' Item throws for an unknown name, and that exception is the signal to create the
                ' property.
                oProp = oPrpSet.Item(cName)
            Catch ex As Exception
                If Not _isModifyable Then
                    Throw New Exception("Property " & cName & " fehlt: Datei nicht beschreibbar !!")
                Else
                    If lBool Then
                        oProp = oPrpSet.Add(CBool(cValue), cName)
                    Else
                        oProp = oPrpSet.Add(cValue, cName)
                    End If
                End If
            End Try
            If lBool Then
                oProp.Value = CBool(cValue)
            Else
                ' A string beginning with "=" is treated as a formula and compared against
                ' Expression instead of Value.
                If cValue.StartsWith("=") Then
                    If oProp.Expression <> cValue Then
                        If Not _isModifyable Then
                            Throw New Exception("Property " & cName & " Exp: Datei nicht beschreibbar !!")
                        End If
                        oProp.Expression = cValue
                    End If
                Else
                    ' Because of the comparison, writing an unchanged value to a read-only file
                    ' passes without error.
                    If Not (oProp.Value = cValue) Then
                        If Not _isModifyable Then
                            Throw New Exception("Property " & cName & " Val: Datei nicht beschreibbar !!")
                        End If
                        oProp.Value = cValue
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Design-set writer by property ID. Unlike the custom writer it never creates properties, so
    ''' an unknown ID throws from ItemByPropId. Every exception, including the read-only check, is
    ''' printed to the debug output and rethrown.
    ''' </summary>
    Private Sub SetProperty(ByVal lName As DesignEnum, ByVal cValue As String)
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Design))
            Dim oProp As Inventor.Property = oPrpSet.ItemByPropId(lName)
            ' Only Value is compared here, also for "=" strings, so a formula is assigned again
            ' whenever the stored value differs from its text.
            If Not (oProp.Value = cValue) Then
                If Not _isModifyable Then
                    Throw New Exception("Property: Datei nicht beschreibbar !!")
                End If
                If cValue.StartsWith("=") Then
                    oProp.Expression = cValue
                Else
                    oProp.Value = cValue
                End If
            End If
        Catch ex As Exception
            Debug.Print("SetProperty 2" & ex.Message)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the Design writer, applied to the InvSum set.
    ''' </summary>
    Private Sub SetProperty(ByVal lName As InvSumEnum, ByVal cValue As String)
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
            Dim oProp As Inventor.Property = oPrpSet.ItemByPropId(lName)
            If Not (oProp.Value = cValue) Then
                If Not _isModifyable Then
                    Throw New Exception("Property: Datei nicht beschreibbar !!")
                End If
                If cValue.StartsWith("=") Then
                    oProp.Expression = cValue
                Else
                    oProp.Value = cValue
                End If
            End If
        Catch ex As Exception
            Debug.Print("SetProperty 3" & ex.Message)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the Design writer, applied to the DocSum set.
    ''' </summary>
    Private Sub SetProperty(ByVal lName As DocSumEnum, ByVal cValue As String)
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.DocSum))
            Dim oProp As Inventor.Property = oPrpSet.ItemByPropId(lName)
            If Not (oProp.Value = cValue) Then
                If Not _isModifyable Then
                    Throw New Exception("Property: Datei nicht beschreibbar !!")
                End If
                If cValue.StartsWith("=") Then
                    oProp.Expression = cValue
                Else
                    oProp.Value = cValue
                End If
            End If
        Catch ex As Exception
            Debug.Print("SetProperty 4" & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Custom-set reader: any failure, such as an unknown name or a Nothing value, falls back to
    ''' the default. In Expression mode a property without an expression returns its value text. For
    ''' example, asking for "Artikel" with default "n/a" on a document without that property returns
    ''' "n/a".
    ''' </summary>
    Private Function GetProperty(ByVal cName As String, ByVal cDefValue As String,
                                 ByVal eValExpr As ValExpEnum) As String
        Dim retVal As String
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            Dim oProp As Inventor.Property = oPrpSet.Item(cName)

            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    retVal = oProp.Expression
                Else
                    retVal = oProp.Value.ToString
                End If
            Else
                retVal = oProp.Value.ToString
            End If
        Catch ex As Exception
            ' A Nothing default throws from Length inside the Catch block, and that exception
            ' reaches the caller.
            If cDefValue.Length > 0 Then
                retVal = cDefValue
            Else
                retVal = ""
            End If
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' Design reader by property ID; unlike the custom reader it takes no default and returns "" on
    ''' any failure.
    ''' </summary>
    Private Function GetProperty(ByVal lName As DesignEnum, ByVal eValExpr As ValExpEnum) As String
        Dim retVal As String
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Design))
            Dim oProp As Inventor.Property = oPrpSet.ItemByPropId(lName)
            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    retVal = oProp.Expression
                Else
                    retVal = oProp.Value.ToString
                End If
            Else
                retVal = oProp.Value.ToString
            End If
        Catch ex As Exception
            retVal = ""
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' InvSum counterpart of the Design reader, with the same "" result on failure.
    ''' </summary>
    Private Function GetProperty(ByVal lName As InvSumEnum, ByVal eValExpr As ValExpEnum) As String
        Dim retVal As String
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
            Dim oProp As Inventor.Property = oPrpSet.ItemByPropId(lName)
            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    retVal = oProp.Expression
                Else
                    retVal = oProp.Value.ToString
                End If
            Else
                retVal = oProp.Value.ToString
            End If
        Catch ex As Exception
            retVal = ""
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' DocSum counterpart of the Design reader, with the same "" result on failure.
    ''' </summary>
    Private Function GetProperty(ByVal lName As DocSumEnum, ByVal eValExpr As ValExpEnum) As String
        Dim retVal As String
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.DocSum))
            Dim oProp As Inventor.Property = oPrpSet.ItemByPropId(lName)
            If eValExpr = ValExpEnum.Expression Then
                If Not IsNothing(oProp.Expression) Then
                    retVal = oProp.Expression
                Else
                    retVal = oProp.Value.ToString
                End If
            Else
                retVal = oProp.Value.ToString
            End If
        Catch ex As Exception
            retVal = ""
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' nur für Boolean
    ''' </summary>
    Public Function GetBoolProperty(ByVal cName As String) As Boolean
        ' Applies CBool to the stored value. A missing property, or a value CBool can't convert
        ' such as "abc", yields False, so False can't tell absence from a stored False.
        Dim retVal As Boolean
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            Dim oProp As Inventor.Property = oPrpSet.Item(cName)
            retVal = CBool(oProp.Value)
        Catch ex As Exception
            retVal = False
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' True only when the custom property exists and its value converts to text. The Catch resets
    ''' retVal, so a Nothing value reports False even though the lookup worked.
    ''' </summary>
    Public Function IsProperty(ByVal cName As String) As Boolean
        Dim retVal As Boolean
        Dim cTxt As String
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            Dim oProp As Inventor.Property = oPrpSet.Item(cName)
            retVal = True
            cTxt = oProp.Value.ToString
        Catch ex As Exception
            retVal = False
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' nur Para Custom, Aus Sicherheitsgründen keine vordefinierte iProps löschen
    ''' </summary>
    Public Sub DelProperty(ByVal cName As String)
        ' Touches only the custom set; an unknown name is ignored silently.
        Try
            Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
            Dim oProp As Inventor.Property = oPrpSet.Item(cName)
            oProp.Delete()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>Save all properties of Document</summary>
    ''' <remarks>used for ATF</remarks>
    Public Sub Save()
        ' Each call replaces the previous snapshot, so Restore always replays the latest Save.
        _oPrpLst = New List(Of ClsPropertySet)
        Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
        ' Title is looked up by name, not through InvSumEnum; if it is missing, Save throws, since
        ' there is no handler.
        Dim oProp As Inventor.Property = oPrpSet.Item("Title")
        ' Save captures only Title from the summary set plus every custom property, a formula as
        ' its expression ("=..."). Restore writes back exactly these.
        _oPrpLst.Add(New ClsPropertySet("SUM", oProp.Name, If(oProp.Expression Like "=*", oProp.Expression, oProp.Value)))
        oPrpSet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
        For Each oProp In oPrpSet
            _oPrpLst.Add(New ClsPropertySet("USER", oProp.Name, If(oProp.Expression Like "=*", oProp.Expression, oProp.Value)))
        Next
    End Sub
    ''' <summary>Restore all properties of Document</summary>
    ''' <remarks>used for ATF</remarks>
    Public Sub Restore()
        ' Save must have run first, as _oPrpLst is created only there. Only the saved entries are
        ' written back: custom properties added since Save remain. A property deleted since Save
        ' makes Item throw, which stops the remaining entries.
        Dim oPrpSet As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.Custom))
        Dim oPrpSet2 As PropertySet = _oInvDoc.PropertySets.Item(GetCLSID(PropertyArt.InvSum))
        For Each oClsPrp As ClsPropertySet In _oPrpLst
            Dim oProp As Inventor.Property
            ' Typ "SUM" always maps to Title, the only summary entry Save records.
            Select Case oClsPrp.Typ
                Case "USER"
                    oProp = oPrpSet.Item(oClsPrp.Name)
                    If oClsPrp.Wert.StartsWith("=") Then
                        oProp.Expression = oClsPrp.Wert
                    Else
                        oProp.Value = oClsPrp.Wert
                    End If
                Case "SUM"
                    oProp = oPrpSet2.Item("Title")
                    If oClsPrp.Wert.StartsWith("=") Then
                        oProp.Expression = oClsPrp.Wert
                    Else
                        oProp.Value = oClsPrp.Wert
                    End If
            End Select
        Next
    End Sub
    ''' <summary> übertragung von Part auf Drawing + Standard iProperies</summary>
    ''' <remarks> Alle Property nach dem artikelstamm Array ev ob Purge or not 
    ''' Anders machen ? nur in die IDW geben die man braucht  </remarks>
    Public Sub TransferProps(ByVal oDrawDoc As DrawingDocument, Optional ByVal aTransPropList As List(Of String) = Nothing)
        ' The source model is the document referenced by the first view on the first sheet. Part
        ' Number is copied from the model's Design set (the GUID GetCLSID uses for Design), then
        ' the custom properties: all of them, or only those whose DisplayName is in
        ' aTransPropList. Values are sent as text to SetIdwProperty, which creates missing
        ' properties and swallows its own errors.
        Try
            Dim ofirstSheet As Sheet = oDrawDoc.Sheets.Item(1)
            Dim oPartDoc As Document = ofirstSheet.DrawingViews.Item(1).ReferencedDocumentDescriptor.ReferencedDocument
            Dim oPrpSet As PropertySet = oPartDoc.PropertySets.Item("{32853F0F-3444-11D1-9E93-0060B03C1CA6}")
            SetIdwProperty(oDrawDoc, "Part Number", oPrpSet.Item("Part Number").Value.ToString, False, "{32853F0F-3444-11D1-9E93-0060B03C1CA6}")
            If IsNothing(aTransPropList) Then
                For Each oProp As Inventor.Property In oPartDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    SetIdwProperty(oDrawDoc, oProp.Name, oProp.Value.ToString, False, "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                Next
            Else
                For Each oProp As Inventor.Property In oPartDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    ' Matching uses DisplayName but writing uses Name, so list entries must be
                    ' display names.
                    If aTransPropList.Contains(oProp.DisplayName) Then
                        SetIdwProperty(oDrawDoc, oProp.Name, oProp.Value.ToString, False, "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any failure, such as a drawing without sheets or views, only shows a message;
            ' properties already copied stay in the drawing.
            MessageBox.Show("Stess beim Übertragen der iProps in die IDW" & ex.Message)
        End Try
    End Sub
    ''' <summary> übertragung von Part auf Drawing + Standard iProperies</summary>
    ''' <remarks> macht was die Config Tabelle "ZZZ_TRANSPROPS_FROM_REF" auflistet oder alle   ''' Anders machen ? nur in die IDW geben die man braucht  </remarks>
    Public Sub TransProps_from_Ref(ByVal oDrawDoc As DrawingDocument, ByVal myStdDb As myLib.xmlEditHelper)
        ' Same transfer as TransferProps, but the filter list is read from the config table
        ' "ZZZ_TRANSPROPS_FROM_REF" through myStdDb; when Cfg_Table_Chk returns False, every
        ' custom property is copied.
        Try
            Dim ofirstSheet As Sheet = oDrawDoc.Sheets.Item(1)
            Dim oPartDoc As Document = ofirstSheet.DrawingViews.Item(1).ReferencedDocumentDescriptor.ReferencedDocument
            Dim oPrpSet As PropertySet = oPartDoc.PropertySets.Item("{32853F0F-3444-11D1-9E93-0060B03C1CA6}")
            SetIdwProperty(oDrawDoc, "Part Number", oPrpSet.Item("Part Number").Value.ToString, False, "{32853F0F-3444-11D1-9E93-0060B03C1CA6}")
            If Not myStdDb.Cfg_Table_Chk("ZZZ_TRANSPROPS_FROM_REF") Then
                For Each oProp As Inventor.Property In oPartDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    SetIdwProperty(oDrawDoc, oProp.Name, oProp.Value.ToString, False, "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                Next
            Else
                Dim aTransPropList As ArrayList = myStdDb.ReadXmlArray1("ZZZ_TRANSPROPS_FROM_REF")
                For Each oProp As Inventor.Property In oPartDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    If aTransPropList.Contains(oProp.DisplayName) Then
                        SetIdwProperty(oDrawDoc, oProp.Name, oProp.Value.ToString, False, "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show("Stess beim Übertragen der iProps in die IDW" & ex.Message)
        End Try
    End Sub
    ''' <summary> Purge proporties </summary>
    ''' <remarks>Schon Gerobtes rausschmeissen wenn im IPARTFACTORY nicht verwedet</remarks>
    Public Sub Purge(ByVal myStdDb As myLib.xmlEditHelper, Optional ByVal lManuel As Boolean = False)
        ' Deletes the custom properties of _oInvDoc that are not named in the
        ' "ZZZ_DONOT_PURGE_PROPERTIES" list. Without that table nothing is deleted, even when
        ' lManuel is True. With the table, deletion runs if the list contains "AUTO" or lManuel is
        ' set. Example: the list {"AUTO","Artikel"} keeps only "Artikel", plus any property named
        ' "AUTO".
        Try
            If myStdDb.Cfg_Table_Chk("ZZZ_DONOT_PURGE_PROPERTIES") Then
                Dim aDoNotPurgeList As ArrayList = myStdDb.ReadXmlArray1("ZZZ_DONOT_PURGE_PROPERTIES")
                If aDoNotPurgeList.Contains("AUTO") Or lManuel Then
                    ' Names are collected first and deleted afterwards, so the set is not changed
                    ' while For Each enumerates it.
                    Dim cDelLst As New List(Of String)
                    For Each oProp As Inventor.Property In _oInvDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                        If Not aDoNotPurgeList.Contains(oProp.DisplayName) Then
                            cDelLst.Add(oProp.DisplayName)
                        End If
                    Next
                    For Each cDelName As String In cDelLst
                        ' DelProperty ignores names it can't find, so one failed delete doesn't
                        ' stop the rest.
                        DelProperty(cDelName)
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Stess beim iProps Purge in" & ex.Message)
        End Try
    End Sub
    ''' <summary> Get any Porperty and then set to Property  </summary>
    ''' <param name="aMirrorPropList">String Array to Mirror Props( From, To) </param>
    ''' <remarks>  Beim Mirror die ev gleichen immer wieder aktualisieren , bzw beim Save </remarks>
    Public Sub MirrorProps(ByVal aMirrorPropList As List(Of String()))
        ' Each array pairs a source name (0) with a target name (1) in the custom set. The source
        ' is read as a value, not an expression, with "" as the default, so a missing source
        ' writes "" into the target and creates the target when the file is modifiable. The first
        ' exception, such as a needed change on a read-only file, skips the remaining pairs.
        Try
            For Each myArray As String() In aMirrorPropList
                SetProperty(myArray(1), GetProperty(myArray(0), "", ValExpEnum.Value), PropertyArt.Custom)
            Next
        Catch ex As Exception
            MessageBox.Show("Stess beim Spiegeln der iProps" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Zum setzen der WErte wird der Property selbst gbraucht. Dem kdann man kein Wert geben. D a speziell label mit Droeues
    ''' </summary>
    Public Sub SetIdwProperty(ByVal oDoc As DrawingDocument, ByVal cName As String, ByVal cValue As String, ByVal lBool As Boolean, ByVal cPropTyp As String)
        ' Writes into the drawing passed in, not _oInvDoc, and has no _isModifyable check. A
        ' missing property is created, then Value is assigned unconditionally. Every error,
        ' including an unknown set GUID or a failed CBool, is swallowed, so the caller gets no
        ' signal.
        Try
            Dim oPrpSet As PropertySet = oDoc.PropertySets.Item(cPropTyp)
            Dim oProp As Inventor.Property
            Try
                oProp = oPrpSet.Item(cName)

            Catch ex As Exception
                If lBool Then
                    oProp = oPrpSet.Add(CBool(cValue), cName)
                Else
                    oProp = oPrpSet.Add(cValue, cName)
                End If
            End Try
            If lBool Then
                oProp.Value = CBool(cValue)
            Else
                oProp.Value = cValue
            End If


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Attaches to an Excel instance that is already running, through GetActiveObject, and writes
    ''' into whichever sheet is active; if no instance is running, it shows the error box and
    ''' returns False.
    ''' </summary>
    Private Function Connect2Excel() As Boolean
        Try
            _oExcelApp = Marshal.GetActiveObject("Excel.Application")
            _oExcelApp.Visible = True
            _oExcelApp.UserControl = True
            _oExcelApp.DisplayAlerts = False                ' alerts aus sonst wird beim schließen geladt ob save file
            _wksPart = _oExcelApp.ActiveSheet

            Return True
        Catch ex As Exception
            MessageBox.Show("Excel not found - please start Excel and load the Translation Sheet!", "Fehler ...",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces _oInvApp with the running Inventor instance. lDone is set before Visible, so a
    ''' failure there still reports success. If no instance is running, it returns False without a
    ''' message.
    ''' </summary>
    Private Function Connect2Inventor() As Boolean
        Dim lDone As Boolean = False
        Try
            _oInvApp = Marshal.GetActiveObject("Inventor.Application")
            lDone = True
            _oInvApp.Visible = True
        Catch
        End Try
        Return lDone
    End Function
    ''' <summary>
    ''' Maps each PropertyArt member to its property-set GUID; a value outside the enum returns "".
    ''' </summary>
    Private Function GetCLSID(ByVal cArt As PropertyArt) As String
        Dim cID As String = ""
        Select Case cArt
            Case PropertyArt.Custom
                cID = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"
            Case PropertyArt.InvSum
                cID = "{F29F85E0-4FF9-1068-AB91-08002B27B3D9}"
            Case PropertyArt.Design
                cID = "{32853F0F-3444-11D1-9E93-0060B03C1CA6}"
            Case PropertyArt.DocSum
                cID = "{D5CDD502-2E9C-101B-9397-08002B2CF9AE}"
        End Select
        Return cID
    End Function
    ''' <summary>
    ''' Exports Inventor's active document, not _oInvDoc. An assembly is exported followed by each
    ''' of its ReferencedDocuments; a part or drawing is exported alone; other document types
    ''' produce nothing. Inventor and Excel must both be running already.
    ''' </summary>
    Public Sub ReadAllePropertys()

        Try
            If Not Connect2Inventor() Then
                MessageBox.Show("No Inventor, no iProperties")
                Exit Sub
            End If
            If Not Connect2Excel() Then
                MessageBox.Show("No Inventor, no iProperties")
                Exit Sub
            End If
            ' If no document is active, reading Type throws and the error ends in the message box.
            Dim oInvDoc As Document = _oInvApp.ActiveDocument
            If oInvDoc.Type = ObjectTypeEnum.kAssemblyDocumentObject Then
                EineDateiNachExcel(oInvDoc)
                For Each oRefDoc As Document In oInvDoc.ReferencedDocuments
                    EineDateiNachExcel(oRefDoc)
                Next
            End If
            If oInvDoc.Type = ObjectTypeEnum.kPartDocumentObject Then
                EineDateiNachExcel(oInvDoc)
            End If
            If oInvDoc.Type = ObjectTypeEnum.kDrawingDocumentObject Then
                EineDateiNachExcel(oInvDoc)
            End If
        Catch ex As Exception
            MessageBox.Show("Stess beim Export der iProps nach Excel" & ex.Message)
        End Try
    End Sub
    ''' <summary>Doc nach Excel schicken</summary>
    Private Sub EineDateiNachExcel(ByVal myInvDoc As Document)
        ' Writes at the shared cursor, starting at row 2 with a heading, the file name at row 4,
        ' another heading at row 6, the set-table header at row 8 and one row per property set
        ' from row 9. Each set then gets a framed six-row header, a blank row, one row per
        ' property and another blank row. Finally the block's columns are grouped, the column
        ' moves 8 to the right and the row returns to 2. For example, the first document fills A:G
        ' and the next one I:O.
        ZeileBlau(_nExcelRow, _nExcelCol)
        _wksPart.Cells(_nExcelRow, _nExcelCol).value = "Datei - Informationen"
        _nExcelRow += 2
        ZeileGrau(_nExcelRow, _nExcelCol)
        _wksPart.Cells(_nExcelRow, _nExcelCol + 0).value = "Dateiname"
        _wksPart.Cells(_nExcelRow, _nExcelCol + 1).value = myInvDoc.FullFileName
        _nExcelRow += 2
        ZeileBlau(_nExcelRow, _nExcelCol)
        _wksPart.Cells(_nExcelRow, _nExcelCol + 0).value = "Übersicht Propertisets"
        _nExcelRow += 2
        ZeileGrau(_nExcelRow, _nExcelCol)
        _wksPart.Cells(_nExcelRow, _nExcelCol + 0).value = "DisplayName"
        _wksPart.Cells(_nExcelRow, _nExcelCol + 1).value = "Name"
        _wksPart.Cells(_nExcelRow, _nExcelCol + 2).value = "InternalName"
        _wksPart.Cells(_nExcelRow, _nExcelCol + 3).value = "Count"
        _wksPart.Cells(_nExcelRow, _nExcelCol + 4).value = "Dirty"
        _wksPart.Cells(_nExcelRow, _nExcelCol + 5).value = "Type"
        _nExcelRow += 1
        For Each oPrpSet As PropertySet In myInvDoc.PropertySets
            ZeileGrau(_nExcelRow, _nExcelCol)
            _wksPart.Cells(_nExcelRow, _nExcelCol + 0).value = oPrpSet.DisplayName
            _wksPart.Cells(_nExcelRow, _nExcelCol + 1).value = oPrpSet.Name
            _wksPart.Cells(_nExcelRow, _nExcelCol + 2).value = oPrpSet.InternalName
            _wksPart.Cells(_nExcelRow, _nExcelCol + 3).value = oPrpSet.Count.ToString
            _wksPart.Cells(_nExcelRow, _nExcelCol + 4).value = oPrpSet.Dirty.ToString
            _wksPart.Cells(_nExcelRow, _nExcelCol + 5).value = oPrpSet.Type.ToString
            _nExcelRow += 1
        Next
        _nExcelRow += 2
        ZeileBlau(_nExcelRow, _nExcelCol)
        _wksPart.Cells(_nExcelRow, _nExcelCol).value = "Übersicht der einzelnen Propertisets"
        _nExcelRow += 2
        For Each oPrpSet As PropertySet In myInvDoc.PropertySets
            ' The frame spans the six header rows: a top border on the first row and a bottom
            ' border on the sixth.
            StrichOben(_nExcelRow, _nExcelCol)
            ZeileGrau(_nExcelRow, _nExcelCol)
            _wksPart.Cells(_nExcelRow + 0, _nExcelCol + 0).value = "DisplayName"
            _wksPart.Cells(_nExcelRow + 0, _nExcelCol + 1).value = oPrpSet.DisplayName
            ZeileGrau(_nExcelRow + 1, _nExcelCol)
            _wksPart.Cells(_nExcelRow + 1, _nExcelCol + 0).value = "Name"
            _wksPart.Cells(_nExcelRow + 1, _nExcelCol + 1).value = oPrpSet.Name
            ZeileGrau(_nExcelRow + 2, _nExcelCol)
            _wksPart.Cells(_nExcelRow + 2, _nExcelCol + 0).value = "InternalName"
            _wksPart.Cells(_nExcelRow + 2, _nExcelCol + 1).value = oPrpSet.InternalName
            ZeileGrau(_nExcelRow + 3, _nExcelCol)
            _wksPart.Cells(_nExcelRow + 3, _nExcelCol + 0).value = "Count"
            _wksPart.Cells(_nExcelRow + 3, _nExcelCol + 1).value = oPrpSet.Count.ToString
            ZeileGrau(_nExcelRow + 4, _nExcelCol)
            _wksPart.Cells(_nExcelRow + 4, _nExcelCol + 0).value = "Dirty"
            _wksPart.Cells(_nExcelRow + 4, _nExcelCol + 1).value = oPrpSet.Dirty.ToString
            ZeileGrau(_nExcelRow + 5, _nExcelCol)
            _wksPart.Cells(_nExcelRow + 5, _nExcelCol + 0).value = "Type"
            _wksPart.Cells(_nExcelRow + 5, _nExcelCol + 1).value = oPrpSet.Type.ToString
            StrichUnten(_nExcelRow + 5, _nExcelCol)
            ' Moving seven rows down leaves one empty row between the header block and the first
            ' property.
            _nExcelRow += 7
            For Each oProp As Inventor.Property In oPrpSet
                _wksPart.Cells(_nExcelRow, _nExcelCol + 0).value = oProp.DisplayName
                _wksPart.Cells(_nExcelRow, _nExcelCol + 1).value = oProp.Name
                ' If reading Expression throws, the empty handler leaves that cell blank and the
                ' row continues.
                Try
                    _wksPart.Cells(_nExcelRow, _nExcelCol + 2).value = oProp.Expression.ToString
                Catch ex As Exception
                End Try
                _wksPart.Cells(_nExcelRow, _nExcelCol + 3).value = oProp.Dirty.ToString
                _wksPart.Cells(_nExcelRow, _nExcelCol + 4).value = oProp.Type.ToString
                _wksPart.Cells(_nExcelRow, _nExcelCol + 5).value = oProp.PropId.ToString
                _nExcelRow += 1
            Next
            _nExcelRow += 1
        Next
        ' Groups the columns of this document's block so the block can be collapsed as one unit in
        ' Excel.
        _wksPart.Columns(Num2Char(_nExcelCol) & ":" & Num2Char(_nExcelCol + 6)).Columns.Group()
        _nExcelCol += 8
        _nExcelRow = 2
    End Sub
    ''' <summary>
    ''' Formats the seven cells from nCol to nCol+6 in one row: it clears the diagonals and the left
    ''' edge, then draws a medium continuous top border in automatic color.
    ''' </summary>
    Private Sub StrichOben(ByVal nRow As Long, ByVal nCol As Long)
        With _wksPart.Range(Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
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
    End Sub
    ''' <summary>
    ''' Mirror of StrichOben that draws the bottom edge instead of the top.
    ''' </summary>
    Private Sub StrichUnten(ByVal nRow As Long, ByVal nCol As Long)
        With _wksPart.Range(Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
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
    End Sub
    ''' <summary>
    ''' Clears the bottom, right and inner borders of the seven cells and fills them solid with
    ''' theme color Dark1, darkened by a tint of about -0.05.
    ''' </summary>
    Private Sub ZeileGrau(ByVal nRow As Long, ByVal nCol As Long)
        With _wksPart.Range(Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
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
    End Sub
    ''' <summary>
    ''' Same layout as ZeileGrau, but fills with theme color Light2 lightened by a tint of about
    ''' 0.6; it marks the section headings.
    ''' </summary>
    Private Sub ZeileBlau(ByVal nRow As Long, ByVal nCol As Long)
        With _wksPart.Range(Num2Char(nCol) & nRow.ToString & ":" & Num2Char(nCol + 6) & nRow.ToString)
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
    End Sub
    ''' <summary>
    ''' Turns a 1-based column number into its letters by asking Excel for the column's relative
    ''' address, such as "AB:AB" for 28, and keeping the part before the colon; _wksPart must
    ''' already be set.
    ''' </summary>
    Private Function Num2Char(ByVal nCol As Long) As String
        Dim nFind As String
        nFind = _wksPart.Columns(nCol).Address(False, False)
        Return nFind.Substring(0, nFind.IndexOf(":", StringComparison.Ordinal))
    End Function
    ''' <summary>
    ''' Numeric values of Excel enumerations, passed to the late-bound Borders and Interior objects.
    ''' </summary>
    Private Enum XlBorderWeight
        XlMedium = -4138
    End Enum
    ''' <summary>
    ''' Index values for Range.Borders that select which edge each formatting helper changes.
    ''' </summary>
    Private Enum XlBordersIndex
        XlDiagonalDown = 5
        XlDiagonalUp = 6
        XlEdgeLeft = 7
        XlEdgeTop = 8
        XlEdgeBottom = 9
        XlEdgeRight = 10
        XlInsideVertical = 11
        XlInsideHorizontal = 12
    End Enum
    Private Enum XlLineStyle
        XlContinuous = 1
    End Enum
    Private Enum XlThemeColor
        XlThemeColorDark1 = 1
        XlThemeColorLight2 = 4
    End Enum
End Class

End Namespace
