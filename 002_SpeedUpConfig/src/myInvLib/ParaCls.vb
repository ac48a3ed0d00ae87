' Reads and writes Inventor parameters of one part or assembly document, and pushes prefixed user
' parameters from an assembly down to every document it references. ParaCls binds to a document
' when it is constructed and creates three reader objects once. The indexer, ReadUser,
' ReadUserExpression and ReadModel each set a name on the matching reader, run its lookup and hand
' back that same reader, whose Value and Unit then hold the result as display text. The writers
' convert display units to Inventor's internal centimetres and radians with Eh_2_Cm and
' MachNormalEnum, create the parameter when lookup fails, and update the document.
' AllesDurchReichen needs Prefix set first and reports its work through Tools.SendToInfoWnd.
Imports System.ComponentModel.Design
Imports Inventor
Namespace myInvLib
''' <summary>
''' Holds one document for its whole lifetime, and every read and write goes to that document, so
''' working on another document needs a new instance.
''' </summary>
Public Class ParaCls

    ''' <summary>
    ''' Application object, used only by AllesDurchReichen to update the active document after
    ''' copying values.
    ''' </summary>
    Private ReadOnly _oInvApp As Inventor.Application = Nothing
    ''' <summary>
    ''' Target document for every lookup and write; the code branches only on the part and assembly
    ''' document types.
    ''' </summary>
    Private ReadOnly _oInvDocEdt As Inventor.Document = Nothing
    ''' <summary>
    ''' Name prefix that selects which user parameters AllesDurchReichen copies; it is set through
    ''' Prefix.
    ''' </summary>
    Private _cPrefixPara As String

    ' ReadOnly  : wird für alle Parameter gefunden und vorgehalten
    Private ReadOnly _inner As GetParameter_inner
    ''' <summary>
    ''' Shared by ReadUser and ReadUserExpression, so whichever of them ran last decides what its
    ''' Value and Expression hold.
    ''' </summary>
    Private ReadOnly _user_inner As GetUserParameter_inner
    ''' <summary>
    ''' Reader for model parameters, filled by ReadModel.
    ''' </summary>
    Private ReadOnly _model_inner As GetModelParameter_inner

    ''' <summary>
    ''' Result holder for a lookup across all parameters of the document: set Name, call GetWerte,
    ''' then read Value and Unit. ParaCls reuses one instance, so each new lookup overwrites the
    ''' previous result.
    ''' </summary>
    Class GetParameter_inner
        ''' <summary>
        ''' Parameter name searched by the next GetWerte call.
        ''' </summary>
        Private _cParaName As String
        ''' <summary>
        ''' Formatted display value from the last lookup, or "0" when that lookup failed.
        ''' </summary>
        Private _cParaWert As String
        ''' <summary>
        ''' Unit text as Inventor reports it, or "mm" after a failed lookup.
        ''' </summary>
        Private _cParaEinh As String

        ''' <summary>
        ''' Same document as the owning ParaCls, passed in once by its constructor.
        ''' </summary>
        Private ReadOnly _oInvDocEdt As Inventor.Document = Nothing
        Sub New(oInvDocEdt As Inventor.Document)
            _oInvDocEdt = oInvDocEdt
        End Sub

        ''' <summary>
        ''' Returns text that is already formatted by GetWerte, so callers get a string and not a
        ''' number.
        ''' </summary>
        ReadOnly Property Value As String
            Get
                ' den in wert_2 abgelegten Wert zurück liefern
                Return _cParaWert
            End Get
        End Property
        ReadOnly Property Unit As String
            Get
                ' ermittelt die dem Namen nach gefundene Variable mit Eh Mm, wenn keine Eh
                If _cParaEinh.Length = 0 Then
                    ' Written back into the field, so the substitution persists until the next
                    ' lookup sets a new unit.
                    _cParaEinh = "mm"
                End If
                Return _cParaEinh
            End Get
        End Property
        ''' <summary>
        ''' Setting Name alone does not refresh Value or Unit; GetWerte must run afterwards.
        ''' </summary>
        Property Name As String
            Get
                Return _cParaName
            End Get
            ' in Parameter_name wird der Name abgelegt, wonach gesucht wird !
            Set(value As String)
                _cParaName = value
            End Set
        End Property
        ''' <summary>
        ''' Looks the name up in the document's full parameter collection, converts the internal
        ''' value to the parameter's own unit with Cm_2_Eh, and formats it with as many decimals as
        ''' the document's length display precision. For example, a value of 2.5 with units "mm" and
        ''' precision 2 becomes 25 and then "25.00"; the decimal separator follows the current
        ''' culture.
        ''' </summary>
        Public Sub GetWerte()
            ' in Parameter_name_2 wird der Name abgelegt, wonach gesucht wird !
            Dim oPara As Inventor.Parameter ' in werte_2 wird der  Wert übergeben, der Parameter_name_2 getauscht wurde
            ' in einh_2 wird die Einheit zurück gegeben
            Dim cStyle As String = "{0:0}"
            ' Part and assembly documents run the same steps, and only the cast and the definition
            ' type differ. For any other document type neither branch runs, so Value and Unit keep
            ' what the previous lookup left.
            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
                Dim oPartDoc As PartDocument = CType(_oInvDocEdt, PartDocument)
                ' Precision 0 to 4 picks 0 to 4 decimal places; any other value keeps the
                ' whole-number pattern set above.
                Select Case oPartDoc.UnitsOfMeasure.LengthDisplayPrecision ' precision in mm !!!!
                    ' 0 = 0:0 bis 4 = 0:0000
                    Case 0
                        cStyle = "{0:0}"
                    Case 1
                        cStyle = "{0:0.0}"
                    Case 2
                        cStyle = "{0:0.00}"
                    Case 3
                        cStyle = "{0:0.000}"
                    Case 4
                        cStyle = "{0:0.0000}"
                End Select
                Dim oEdDef As PartComponentDefinition = oPartDoc.ComponentDefinition
                Try
                    ' Item takes the parameter name; a missing name raises, and the Catch below
                    ' turns that into "0" and "mm".
                    oPara = oEdDef.Parameters.Item(_cParaName)
                    ' Value comes back in internal units, so it is converted with the unit string
                    ' before it is stored; a unit not listed in Cm_2_Eh leaves the number
                    ' unchanged.
                    Dim nWertZurück As Double = Cm_2_Eh(CDbl(oPara.Value), oPara.Units)
                    _cParaEinh = oPara.Units
                    ' An exact zero is stored as "0" without the decimals the pattern would add,
                    ' so precision 2 gives "0" rather than "0.00".
                    If nWertZurück.CompareTo(0) = 0 Then
                        _cParaWert = "0"
                    Else
                        _cParaWert = String.Format(cStyle, nWertZurück)
                    End If
                Catch ex As System.Exception
                    _cParaWert = "0" ' keinen Parameter gefunden !
                    _cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
                Dim oEdDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument)
                ' Same precision-to-pattern table as in the part branch.
                Select Case oEdDoc.UnitsOfMeasure.LengthDisplayPrecision ' precision in mm !!!!
                    ' 0 = 0:0 bis 4 = 0:0000
                    Case 0
                        cStyle = "{0:0}"
                    Case 1
                        cStyle = "{0:0.0}"
                    Case 2
                        cStyle = "{0:0.00}"
                    Case 3
                        cStyle = "{0:0.000}"
                    Case 4
                        cStyle = "{0:0.0000}"
                End Select
                Dim oEdDef As AssemblyComponentDefinition = oEdDoc.ComponentDefinition
                Try
                    oPara = oEdDef.Parameters.Item(_cParaName)
                    Dim nWertZurück As Double = Cm_2_Eh(CDbl(oPara.Value), oPara.Units)
                    _cParaEinh = oPara.Units

                    If nWertZurück.CompareTo(0) = 0 Then
                        _cParaWert = "0"
                    Else
                        _cParaWert = String.Format(cStyle, nWertZurück)
                    End If
                Catch ex As System.Exception
                    _cParaWert = "0" ' keinen Parameter gefunden !
                    _cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Converts from internal units (centimetres, radians) to the given unit. For example, 3 cm
        ''' gives 30 for "mm" and 0.03 for "m"; "in" gives inches and "grd" degrees. Any other unit
        ''' is returned unchanged.
        ''' </summary>
        Public Function Cm_2_Eh(nwert As Double, cEh As String) As Double
            Dim nWertZurück As Double = nwert
            Select Case cEh
                Case "mm"
                    nWertZurück = nwert * 10
                Case "cm"
                    nWertZurück = nwert
                Case "m"
                    nWertZurück = nwert / 100
                Case "in"
                    nWertZurück = nwert / 2.54
                Case "grd"
                    nWertZurück = nwert * 180 / Math.PI
            End Select
            Return nWertZurück
        End Function

    End Class

    ''' <summary>
    ''' Reader limited to user parameters. It offers a numeric lookup (GetUserWerte) and an
    ''' expression lookup (GetUserExpression), and both write into the same fields.
    ''' </summary>
    Class GetUserParameter_inner
        ''' <summary>
        ''' Public fields; ParaCls reaches them only through Name, Value, Unit and Expression.
        ''' </summary>
        Public cParaName As String
        ''' <summary>
        ''' Holds either the formatted number or the expression text, depending on which lookup ran
        ''' last.
        ''' </summary>
        Public cParaWert As String
        Public cParaEinh As String
        ''' <summary>
        ''' Document reference that both lookups read on every call.
        ''' </summary>
        Public _oInvDocEdt As Inventor.Document = Nothing
        Sub New(oInvDocEdt As Inventor.Document)
            _oInvDocEdt = oInvDocEdt
        End Sub

        ReadOnly Property Value As String
            Get
                ' den in wert_2 abgelegten Wert zurück liefern
                Return cParaWert
            End Get
        End Property

        ReadOnly Property Unit As String
            Get
                ' ermittelt die dem Namen nach gefundene Variable mit Eh Mm, wenn keine Eh
                If cParaEinh.Length = 0 Then
                    cParaEinh = "mm"
                End If
                Return cParaEinh
            End Get
        End Property
        ''' <summary>
        ''' Returns the same field as Value; it holds an expression only after GetUserExpression.
        ''' </summary>
        ReadOnly Property Expression As String
            Get
                Return cParaWert
            End Get
        End Property

        Property Name As String
            Get
                Return cParaName
            End Get
            ' in Parameter_name wird der Name abgelegt, wonach gesucht wird !
            Set(value As String)
                cParaName = value
            End Set
        End Property
        ''' <summary>
        ''' Works like GetWerte but searches only the user parameters, so a model parameter of the
        ''' same name is not found and yields "0" and "mm".
        ''' </summary>
        Public Sub GetUserWerte()
            ' in Parameter_name_2 wird der Name abgelegt, wonach gesucht wird !
            Dim oPara As Inventor.UserParameter ' in werte_2 wird der  Wert übergeben, der Parameter_name_2 getauscht wurde
            ' in einh_2 wird die Einheit zurück gegeben
            Dim cStyle As String = "{0:0}"
            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
                Dim oPartDoc As PartDocument = CType(_oInvDocEdt, PartDocument)
                Select Case oPartDoc.UnitsOfMeasure.LengthDisplayPrecision ' precision in mm !!!!
                    ' 0 = 0:0 bis 4 = 0:0000
                    Case 0
                        cStyle = "{0:0}"
                    Case 1
                        cStyle = "{0:0.0}"
                    Case 2
                        cStyle = "{0:0.00}"
                    Case 3
                        cStyle = "{0:0.000}"
                    Case 4
                        cStyle = "{0:0.0000}"
                End Select
                Dim oEdDef As PartComponentDefinition = oPartDoc.ComponentDefinition
                Try
                    oPara = oEdDef.Parameters.UserParameters.Item(cParaName)
                    Dim nWertZurück As Double = Cm_2_Eh(CDbl(oPara.Value), oPara.Units)
                    cParaEinh = oPara.Units
                    If nWertZurück.CompareTo(0) = 0 Then
                        cParaWert = "0"
                    Else
                        cParaWert = String.Format(cStyle, nWertZurück)
                    End If
                Catch ex As System.Exception
                    cParaWert = "0" ' keinen Parameter gefunden !
                    cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
                Dim oEdDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument)
                Select Case oEdDoc.UnitsOfMeasure.LengthDisplayPrecision ' precision in mm !!!!
                    ' 0 = 0:0 bis 4 = 0:0000
                    Case 0
                        cStyle = "{0:0}"
                    Case 1
                        cStyle = "{0:0.0}"
                    Case 2
                        cStyle = "{0:0.00}"
                    Case 3
                        cStyle = "{0:0.000}"
                    Case 4
                        cStyle = "{0:0.0000}"
                End Select
                Dim oEdDef As AssemblyComponentDefinition = oEdDoc.ComponentDefinition
                Try
                    oPara = oEdDef.Parameters.UserParameters.Item(cParaName)
                    Dim nWertZurück As Double = Cm_2_Eh(CDbl(oPara.Value), oPara.Units)
                    cParaEinh = oPara.Units

                    If nWertZurück.CompareTo(0) = 0 Then
                        cParaWert = "0"
                    Else
                        cParaWert = String.Format(cStyle, nWertZurück)
                    End If
                Catch ex As System.Exception
                    cParaWert = "0" ' keinen Parameter gefunden !
                    cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Copies the parameter's expression text and unit as Inventor holds them, with no unit
        ''' conversion or precision formatting. The expression may therefore reference other
        ''' parameters rather than being a plain number.
        ''' </summary>
        Public Sub GetUserExpression()
            ' in Parameter_name_2 wird der Name abgelegt, wonach gesucht wird !
            Dim oPara As Inventor.UserParameter ' in werte_2 wird der  Wert übergeben, der Parameter_name_2 getauscht wurde
            ' in einh_2 wird die Einheit zurück gegeben

            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
                Dim oPartDoc As PartDocument = CType(_oInvDocEdt, PartDocument)
                Dim oEdDef As PartComponentDefinition = oPartDoc.ComponentDefinition
                Try
                    oPara = oEdDef.Parameters.UserParameters.Item(cParaName)
                    cParaEinh = oPara.Units
                    cParaWert = oPara.Expression
                Catch ex As System.Exception
                    ' A failed lookup stores the numeric text "0", not an empty expression.
                    cParaWert = "0" ' keinen Parameter gefunden !
                    cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
                Dim oEdDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument)
                Dim oEdDef As AssemblyComponentDefinition = oEdDoc.ComponentDefinition
                Try
                    oPara = oEdDef.Parameters.UserParameters.Item(cParaName)
                    cParaEinh = oPara.Units
                    cParaWert = oPara.Expression
                Catch ex As System.Exception
                    cParaWert = "0" ' keinen Parameter gefunden !
                    cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Same conversion table as the other Cm_2_Eh copies in this file; GetUserWerte calls this
        ''' one.
        ''' </summary>
        Public Function Cm_2_Eh(nwert As Double, cEh As String) As Double
            Dim nWertZurück As Double = nwert
            Select Case cEh
                Case "mm"
                    nWertZurück = nwert * 10
                Case "cm"
                    nWertZurück = nwert
                Case "m"
                    nWertZurück = nwert / 100
                Case "in"
                    nWertZurück = nwert / 2.54
                Case "grd"
                    nWertZurück = nwert * 180 / Math.PI

            End Select
            Return nWertZurück
        End Function

    End Class

    ''' <summary>
    ''' Reader limited to model parameters, with the same cycle of Name, GetModelWerte, Value and
    ''' Unit as the other readers.
    ''' </summary>
    Class GetModelParameter_inner
        Public cParaName As String
        Public cParaWert As String
        Public cParaEinh As String
        Public _oInvDocEdt As Inventor.Document = Nothing
        Sub New(oInvDocEdt As Inventor.Document)
            _oInvDocEdt = oInvDocEdt
        End Sub

        ReadOnly Property Value As String
            Get
                ' den in wert_2 abgelegten Wert zurück liefern
                Return cParaWert
            End Get
        End Property

        ReadOnly Property Unit As String
            Get
                ' ermittelt die dem Namen nach gefundene Variable mit Eh Mm, wenn keine Eh
                If cParaEinh.Length = 0 Then
                    cParaEinh = "mm"
                End If
                Return cParaEinh
            End Get
        End Property

        Property Name As String
            Get
                Return cParaName
            End Get
            ' in Parameter_name wird der Name abgelegt, wonach gesucht wird !
            Set(value As String)
                cParaName = value
            End Set
        End Property
        ''' <summary>
        ''' Like GetWerte, but it does not search user parameters, so asking for a user parameter's
        ''' name gives "0" and "mm".
        ''' </summary>
        Public Sub GetModelWerte()
            ' in Parameter_name_2 wird der Name abgelegt, wonach gesucht wird !
            Dim oPara As Inventor.ModelParameter ' in werte_2 wird der  Wert übergeben, der Parameter_name_2 getauscht wurde
            ' in einh_2 wird die Einheit zurück gegeben
            Dim cStyle As String = "{0:0}"
            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
                Dim oPartDoc As PartDocument = CType(_oInvDocEdt, PartDocument)
                Select Case oPartDoc.UnitsOfMeasure.LengthDisplayPrecision ' precision in mm !!!!
                    ' 0 = 0:0 bis 4 = 0:0000
                    Case 0
                        cStyle = "{0:0}"
                    Case 1
                        cStyle = "{0:0.0}"
                    Case 2
                        cStyle = "{0:0.00}"
                    Case 3
                        cStyle = "{0:0.000}"
                    Case 4
                        cStyle = "{0:0.0000}"
                End Select
                Dim oEdDef As PartComponentDefinition = oPartDoc.ComponentDefinition
                Try
                    oPara = oEdDef.Parameters.ModelParameters.Item(cParaName)
                    Dim nWertZurück As Double = Cm_2_Eh(CDbl(oPara.Value), oPara.Units)
                    cParaEinh = oPara.Units
                    If nWertZurück.CompareTo(0) = 0 Then
                        cParaWert = "0"
                    Else
                        cParaWert = String.Format(cStyle, nWertZurück)
                    End If
                Catch ex As System.Exception
                    cParaWert = "0" ' keinen Parameter gefunden !
                    cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
            If _oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
                Dim oEdDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument)
                Select Case oEdDoc.UnitsOfMeasure.LengthDisplayPrecision ' precision in mm !!!!
                    ' 0 = 0:0 bis 4 = 0:0000
                    Case 0
                        cStyle = "{0:0}"
                    Case 1
                        cStyle = "{0:0.0}"
                    Case 2
                        cStyle = "{0:0.00}"
                    Case 3
                        cStyle = "{0:0.000}"
                    Case 4
                        cStyle = "{0:0.0000}"
                End Select
                Dim oEdDef As AssemblyComponentDefinition = oEdDoc.ComponentDefinition
                Try
                    oPara = oEdDef.Parameters.ModelParameters.Item(cParaName)
                    Dim nWertZurück As Double = Cm_2_Eh(CDbl(oPara.Value), oPara.Units)
                    cParaEinh = oPara.Units

                    If nWertZurück.CompareTo(0) = 0 Then
                        cParaWert = "0"
                    Else
                        cParaWert = String.Format(cStyle, nWertZurück)
                    End If
                Catch ex As System.Exception
                    cParaWert = "0" ' keinen Parameter gefunden !
                    cParaEinh = "mm" ' keinen Parameter gefunden !
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Copy of the internal-to-display conversion, called by GetModelWerte.
        ''' </summary>
        Public Function Cm_2_Eh(nwert As Double, cEh As String) As Double
            Dim nWertZurück As Double = nwert
            Select Case cEh
                Case "mm"
                    nWertZurück = nwert * 10
                Case "cm"
                    nWertZurück = nwert
                Case "m"
                    nWertZurück = nwert / 100
                Case "in"
                    nWertZurück = nwert / 2.54
                Case "grd"
                    nWertZurück = nwert * 180 / Math.PI

            End Select
            Return nWertZurück
        End Function

    End Class

    ''' <summary>
    ''' Binds to the application's ActiveEditDocument, which is the component being edited in place
    ''' when one is open for editing, and otherwise the active document.
    ''' </summary>
    Sub New(oApp As Inventor.Application)
        _oInvApp = oApp
        _oInvDocEdt = oApp.ActiveEditDocument
        ' All three readers share this document and are created only once; every later read reuses
        ' them.
        _inner = New GetParameter_inner(_oInvDocEdt)
        _user_inner = New GetUserParameter_inner(_oInvDocEdt)
        _model_inner = New GetModelParameter_inner(_oInvDocEdt)
    End Sub

    ''' <summary>
    ''' Binds to a given document and takes the application from the document's Parent.
    ''' </summary>
    Sub New(oDoc As Inventor.Document)
        ' A missing document is rejected here because every later call reads its DocumentType.
        If oDoc Is Nothing Then Throw New System.Exception("InvParameter : Keine Inventor Dokument übergeben an InvParameter !")
        _oInvDocEdt = oDoc
        ' The Parent of an Inventor document is its Application object, which is what this cast
        ' relies on.
        _oInvApp = CType(_oInvDocEdt.Parent, Inventor.Application)
        _inner = New GetParameter_inner(_oInvDocEdt)
        _user_inner = New GetUserParameter_inner(_oInvDocEdt)
        _model_inner = New GetModelParameter_inner(_oInvDocEdt)
    End Sub


    Public Sub close()


    End Sub

    ''' <summary>
    ''' Must be set before AllesDurchReichen runs, because that method compares parameter names
    ''' against this prefix and uses its Length.
    ''' </summary>
    Property Prefix As String
        Get
            Return _cPrefixPara
        End Get
        Set(value As String)
            _cPrefixPara = value
        End Set

    End Property

    ''' <summary>
    ''' Default property, so obj("Name") works. It sets the name on the shared reader, runs the
    ''' lookup and returns that reader. Copy Value and Unit before the next read, because the next
    ''' call overwrites them.
    ''' </summary>
    Default ReadOnly Property Read(cParameterName As String) As GetParameter_inner
        Get
            _inner.Name = cParameterName
            _inner.GetWerte()
            Return _inner
        End Get
    End Property

    ''' <summary>
    ''' Numeric lookup of a user parameter; returns the shared user reader, whose Value is then the
    ''' formatted number.
    ''' </summary>
    ReadOnly Property ReadUser(cParameterName As String) As GetUserParameter_inner
        Get
            _user_inner.Name = cParameterName
            _user_inner.GetUserWerte()
            Return _user_inner
        End Get
    End Property
    ''' <summary>
    ''' Fills the same reader as ReadUser, but with the expression text; a later ReadUser call
    ''' replaces it.
    ''' </summary>
    ReadOnly Property ReadUserExpression(cParameterName As String) As GetUserParameter_inner
        Get
            _user_inner.Name = cParameterName
            _user_inner.GetUserExpression()
            Return _user_inner
        End Get
    End Property


    ''' <summary>
    ''' Model parameter lookup through the shared model reader.
    ''' </summary>
    ReadOnly Property ReadModel(cParameterName As String) As GetModelParameter_inner
        Get
            _model_inner.Name = cParameterName
            _model_inner.GetModelWerte()
            Return _model_inner
        End Get
    End Property
    ''' <summary>
    ''' Copies every user parameter of the edited assembly whose name starts with Prefix to the
    ''' same-named user parameter in each document the assembly references, directly or through
    ''' sub-assemblies. It first logs the start values, then loops over parameters on the outside
    ''' and documents on the inside. A copy of value, comment and units happens only where the
    ''' target is modifiable and its file lacks the read-only attribute. Finally it updates the
    ''' active document and prints a summary.
    ''' </summary>
    Public Sub AllesDurchReichen()

        ' Counts parameter-document pairs skipped because the file is read-only, so one file
        ' holding three matching parameters adds 3.
        Dim cVerwendetDat As Long = 0 ' Anzahl schreibgeschützte Dateien
        ' Counts pairs skipped because Inventor reports the document as not modifiable.
        Dim cNonIsModify As Long = 0 ' Anzahl nichtmodifizierbarer Dateien
        ' Counts successful copies, one for each parameter and document pair.
        Dim cVerwendet As Long = 0 ' Anzahl verteilter Parameter

        Try
            Tools.SendToInfoWnd("ON")
            Tools.SendToInfoWnd("AllesDurchReichen...")
            Tools.SendToInfoWnd(" ")
            Tools.SendToInfoWnd("Prefix : " & _cPrefixPara)
            Tools.SendToInfoWnd(" ")
            Tools.SendToInfoWnd("Ausgangswerte :")

            ' The edit document must be an assembly; for any other type the cast throws, and the
            ' Catch at the end logs the error before anything is copied.
            Dim oEdDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument) ' wir gehen hier von einer Baugruppe aus, welche im editieren ist
            ' AllReferencedDocuments includes documents referenced by sub-assemblies, so deeper
            ' levels are reached without recursion.
            Dim oDocs As DocumentsEnumerator = oEdDoc.AllReferencedDocuments()

            ' schreibt die Vergangheit an alle abhängigen Dateien weiter !!!!!!!!!!!!!!!!!!

            Dim oEdDef As AssemblyComponentDefinition = Nothing

            ' bestehende Parameter am Editieren Dokument ermitteln !!!!!
            Dim oEdParas As UserParameters
            Dim oEdPara As Inventor.UserParameter
            oEdDef = oEdDoc.ComponentDefinition
            oEdParas = oEdDef.Parameters.UserParameters

            ' The first pass only logs the matching source parameters with their values.
            For Each oEdPara In oEdParas
                ' in alle Dateien schreiben  der Bestand von passenden Parametern !
                If Left(oEdPara.Name, _cPrefixPara.Length) = _cPrefixPara Then
                    ' GetStringFromValue formats the internal value as a length in the document's
                    ' default display unit, whatever unit the parameter itself has.
                    Dim cRe As String = oEdDoc.UnitsOfMeasure.GetStringFromValue(CDbl(oEdPara.Value), UnitsTypeEnum.kDefaultDisplayLengthUnits)
                    Tools.SendToInfoWnd("Parameter :" & oEdPara.Name & " - " & cRe)
                End If
            Next
            Tools.SendToInfoWnd(" ")

            ' The second pass does the copying. The prefix test on the next line matches
            ' "SU_Breite" for prefix "SU_" but not "XSU_Breite", and an empty prefix matches every
            ' user parameter.
            For Each oEdPara In oEdParas
                ' in alle Dateien schreiben  der Bestand von passenden Parametern !
                If Left(oEdPara.Name, _cPrefixPara.Length) = _cPrefixPara Then

                    ' bestehende Parameter in allen Parts ermitteln !!!!!
                    For Each oDoc As Inventor.Document In oDocs
                        ' Reset for each document so that a hit in the previous document does not
                        ' carry over.
                        Dim oPara As Inventor.UserParameter = Nothing
                        ' Anything that is not a part is handled in the Else branch as an
                        ' assembly.
                        If oDoc.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
                            Dim oPartDoc As PartDocument = CType(oDoc, PartDocument)
                            Dim oPartDef As PartComponentDefinition
                            oPartDef = oPartDoc.ComponentDefinition
                            Try
                                ' A missing name raises, and the Catch turns that into Nothing, so
                                ' this document is skipped without a log line.
                                oPara = oPartDef.Parameters.UserParameters.Item(oEdPara.Name)
                            Catch
                                oPara = Nothing
                            End Try
                            If IsNothing(oPara) Then
                                ' kein Parameter daneben

                            Else
                                ' Parameter daneben  und schreiben der Vergangheit !
                                If oDoc.IsModifiable = True Then
                                    ' GetAttr reads the file attributes on disk, and masking with
                                    ' vbReadOnly gives zero when the read-only flag is clear. Both
                                    ' this check and IsModifiable must pass before anything is
                                    ' written.
                                    If ((GetAttr(oDoc.FullFileName) And vbReadOnly) = 0) Then
                                        Dim cRe As String = oPartDoc.UnitsOfMeasure.GetStringFromValue(CDbl(oEdPara.Value), UnitsTypeEnum.kDefaultDisplayLengthUnits)
                                        Tools.SendToInfoWnd("Datei : " & oDoc.FullFileName & " - Parameter :" & oEdPara.Name & " - " & cRe)
                                        ' The internal value is copied as it is, with no unit
                                        ' conversion, and the comment and units follow it.
                                        oPara.Value = oEdPara.Value

                                        oPara.Comment = oEdPara.Comment
                                        oPara.Units = oEdPara.Units
                                        cVerwendet += 1
                                    Else
                                        Tools.SendToInfoWnd("Datei schreibgeschützt : " & oDoc.FullFileName & " - Parameter :" & oEdPara.Name)
                                        cVerwendetDat += 1

                                    End If
                                Else
                                    Tools.SendToInfoWnd("Datei not IsModifiable : " & oDoc.FullFileName & " - Parameter :" & oEdPara.Name)
                                    cNonIsModify += 1

                                End If
                            End If

                        Else
                            ' Assembly branch, identical to the part branch except for the types
                            ' used.
                            Dim oAsmDoc As AssemblyDocument = CType(oDoc, AssemblyDocument)
                            Dim oAsmDef As AssemblyComponentDefinition
                            oAsmDef = oAsmDoc.ComponentDefinition
                            Try
                                oPara = oAsmDef.Parameters.UserParameters.Item(oEdPara.Name)
                            Catch
                                oPara = Nothing
                            End Try
                            If IsNothing(oPara) Then
                                ' kein Parameter daneben

                            Else
                                ' Parameter daneben  und schreiben der Vergangheit !
                                If oDoc.IsModifiable = True Then
                                    If ((GetAttr(oDoc.FullFileName) And vbReadOnly) = 0) Then
                                        Dim cRe As String = oAsmDoc.UnitsOfMeasure.GetStringFromValue(CDbl(oEdPara.Value), UnitsTypeEnum.kDefaultDisplayLengthUnits)
                                        Tools.SendToInfoWnd("Datei : " & oDoc.FullFileName & " - Parameter :" & oEdPara.Name & " - " & cRe)
                                        oPara.Value = oEdPara.Value

                                        oPara.Comment = oEdPara.Comment
                                        oPara.Units = oEdPara.Units
                                        cVerwendet += 1
                                    Else
                                        Tools.SendToInfoWnd("Datei schreibgeschützt : " & oDoc.FullFileName & " - Parameter :" & oEdPara.Name)
                                        cVerwendetDat += 1

                                    End If
                                Else
                                    Tools.SendToInfoWnd("Datei not IsModifiable : " & oDoc.FullFileName & " - Parameter :" & oEdPara.Name)
                                    cNonIsModify += 1

                                End If

                            End If

                        End If
                    Next
                End If
            Next

            ' jetzt die Baugruppe wieder aktuell setzen !
            _oInvApp.ActiveDocument.Update()
            Tools.SendToInfoWnd("------------------------------------")
            Tools.SendToInfoWnd("  ")
            Tools.SendToInfoWnd("Zusammenfassung : ")
            ' Only non-zero counters are printed, padded to three digits, so 7 copies show as
            ' "007".
            If cVerwendet = 0 Then
            Else
                Tools.SendToInfoWnd(cVerwendet.ToString("000") & " - Parameter verteilt / Baugruppe aktualisiert!")

            End If
            If cVerwendetDat = 0 Then

            Else
                Tools.SendToInfoWnd(cVerwendetDat.ToString("000") & " - Dateien sind schreibgeschützt, haben Parameter und konnten nicht aktualisiert werten !!!!!!!")

            End If
            If cNonIsModify = 0 Then

            Else
                Tools.SendToInfoWnd(cNonIsModify.ToString("000") & " - Dateien sind nicht modifizierbar, haben Parameter und konnten nicht aktualisiert werten !!!!!!!")

            End If

            Tools.SendToInfoWnd("  ")
            Tools.SendToInfoWnd("------------------------------------")

        Catch ex As Exception
            ' An error ends the whole run; the counts gathered so far are not summarised, and the
            ' message and stack trace go to the info window after CheckError.
            myLib.ErrorCommon.CheckError(ex, myLib.clsSimplDump.dump.LibSpeedup)
            Tools.SendToInfoWnd("Fehler : " & ex.Message)
            Tools.SendToInfoWnd("Fehler : " & ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' Sets a user parameter's unit and expression text, creating the parameter with value 0 in the
    ''' given unit when the lookup fails. It then exposes the parameter as a property, updates the
    ''' document and returns the expression as Inventor stores it. For example,
    ''' UserExpression("Breite", "2 * Hoehe", "mm") links Breite to Hoehe.
    ''' </summary>
    Public Function UserExpression(cName As String, cWert As String, cEh As String) As String

        ' in Parameter_name wird der Name abgelegt, wonach gesucht wird !
        Dim oPara As Inventor.UserParameter ' in werte_2 wird der  Wert übergeben, der Parameter_name_2 getauscht wurde
        ' in einh_2 wird die Einheit zurück gegeben
        Dim oMDef As Inventor.Parameters = Nothing
        ' Only part and assembly documents supply a parameter collection here.
        If _oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
            Dim oPartDoc As PartDocument = CType(_oInvDocEdt, PartDocument)

            oMDef = oPartDoc.ComponentDefinition.Parameters

        End If
        If _oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
            Dim oAsDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument)
            oMDef = oAsDoc.ComponentDefinition.Parameters
        End If
        Try
            oPara = oMDef.UserParameters.Item(cName)
        Catch
            ' Any lookup failure leads here and creates the parameter; MachNormalEnum turns the
            ' unit text into the enum that AddByValue needs.
            oPara = oMDef.UserParameters.AddByValue(cName, 0, MachNormalEnum(cEh))

        End Try
        ' Units and expression are written even when the parameter already existed, replacing its
        ' previous ones.
        oPara.Units = cEh
        oPara.Expression = cWert
        oPara.ExposedAsProperty = True
        _oInvDocEdt.Update()
        Return oPara.Expression

    End Function

    ''' <summary>
    ''' Writes a number given in display units as the internal value of a user parameter, creating
    ''' the parameter when it is missing. It returns the stored internal value, not the input:
    ''' SetUserParameter("Breite", 25, "mm") stores 2.5 and returns 2.5.
    ''' </summary>
    Public Function SetUserParameter(cName As String, nWert As Double, cEh As String) As Double

        ' in Parameter_name wird der Name abgelegt, wonach gesucht wird !
        Dim oPara As Inventor.UserParameter ' in werte_2 wird der  Wert übergeben, der Parameter_name_2 getauscht wurde
        ' in einh_2 wird die Einheit zurück gegeben
        Dim oMDef As Inventor.Parameters = Nothing
        If _oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
            Dim oPartDoc As PartDocument = CType(_oInvDocEdt, PartDocument)

            oMDef = oPartDoc.ComponentDefinition.Parameters

        End If
        If _oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
            Dim oAsDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument)
            oMDef = oAsDoc.ComponentDefinition.Parameters
        End If
        Try
            oPara = oMDef.UserParameters.Item(cName)
        Catch
            ' A new parameter gets the converted value when it is created; the assignment below
            ' writes the same value again, for both existing and new parameters.
            oPara = oMDef.UserParameters.AddByValue(cName, Eh_2_Cm(nWert, cEh), MachNormalEnum(cEh))

        End Try
        oPara.Value = Eh_2_Cm(nWert, cEh)
        oPara.Units = cEh
        oPara.ExposedAsProperty = True
        _oInvDocEdt.Update()
        Return CDbl(oPara.Value)

    End Function
    ''' <summary>
    ''' Follows the same sequence as SetUserParameter, but for model parameters. A missing name is
    ''' added through ModelParameters.AddByValue, whose arguments come in the order value, unit,
    ''' name. It returns the internal value, so 90 "grd" returns about 1.5708.
    ''' </summary>
    Public Function SetModelParameter(cName As String, nWert As Double, cEh As String) As Double

        ' in Parameter_name wird der Name abgelegt, wonach gesucht wird !
        Dim oPara As Inventor.ModelParameter ' in werte_2 wird der  Wert übergeben, der Parameter_name_2 getauscht wurde
        ' in einh_2 wird die Einheit zurück gegeben
        Dim oMDef As Inventor.ModelParameters = Nothing
        If _oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
            Dim oPartDoc As PartDocument = CType(_oInvDocEdt, PartDocument)

            oMDef = oPartDoc.ComponentDefinition.Parameters.ModelParameters

        End If
        If _oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
            Dim oAsDoc As AssemblyDocument = CType(_oInvDocEdt, AssemblyDocument)
            oMDef = oAsDoc.ComponentDefinition.Parameters.ModelParameters
        End If
        Try
            ' Item returns a general Parameter, so it is cast to ModelParameter.
            oPara = CType(oMDef.Item(cName), Inventor.ModelParameter)
        Catch
            oPara = oMDef.AddByValue(Eh_2_Cm(nWert, cEh), MachNormalEnum(cEh), cName)

        End Try
        oPara.Value = Eh_2_Cm(nWert, cEh)
        oPara.Units = cEh
        oPara.ExposedAsProperty = True
        _oInvDocEdt.Update()
        Return CDbl(oPara.Value)

    End Function

    ''' <summary>
    ''' Inverse of Cm_2_Eh. For example, 25 mm gives 2.5 and 0.4 m gives 40. Units other than mm, cm,
    ''' m, in and grd are passed through unchanged.
    ''' </summary>
    Public Function Eh_2_Cm(nwert As Double, cEh As String) As Double
        Dim nWertZurück As Double = nwert
        Select Case cEh
            Case "mm"
                nWertZurück = nwert / 10
            Case "cm"
                nWertZurück = nwert
            Case "m"
                nWertZurück = nwert * 100
            Case "in"
                nWertZurück = nwert * 2.54
            Case "grd"
                nWertZurück = nwert * Math.PI / 180
        End Select
        Return nWertZurück
    End Function

    ''' <summary>
    ''' Class-level copy of the internal-to-display conversion, which callers of ParaCls can use
    ''' directly.
    ''' </summary>
    Public Function Cm_2_Eh(nwert As Double, cEh As String) As Double
        Dim nWertZurück As Double = nwert
        Select Case cEh
            Case "mm"
                nWertZurück = nwert * 10
            Case "cm"
                nWertZurück = nwert
            Case "m"
                nWertZurück = nwert / 100
            Case "in"
                nWertZurück = nwert / 2.54
            Case "grd"
                nWertZurück = nwert * 180 / Math.PI

        End Select
        Return nWertZurück
    End Function


    ''' <summary>
    ''' Maps the unit text to Inventor's UnitsTypeEnum for AddByValue. "oE" gives unitless, and any
    ''' text not listed falls back to millimetres. Cm_2_Eh and Eh_2_Cm have no "oE" case, so
    ''' unitless values pass through them unconverted.
    ''' </summary>
    Public Function MachNormalEnum(cEh As String) As Inventor.UnitsTypeEnum
        Dim nWertZurück As Inventor.UnitsTypeEnum = UnitsTypeEnum.kMillimeterLengthUnits
        Select Case cEh
            Case "mm"
                nWertZurück = UnitsTypeEnum.kMillimeterLengthUnits
            Case "cm"
                nWertZurück = UnitsTypeEnum.kCentimeterLengthUnits
            Case "m"
                nWertZurück = UnitsTypeEnum.kMeterLengthUnits
            Case "in"
                nWertZurück = UnitsTypeEnum.kInchLengthUnits
            Case "grd"
                nWertZurück = UnitsTypeEnum.kDegreeAngleUnits
            Case "oE"
                nWertZurück = UnitsTypeEnum.kUnitlessUnits
        End Select
        Return nWertZurück

    End Function


End Class
End Namespace
