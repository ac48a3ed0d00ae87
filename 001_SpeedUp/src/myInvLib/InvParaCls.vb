' Reads, writes and distributes Autodesk Inventor parameters of one part or assembly document.
' InvParaCls holds that document and three reader objects bound to it. The indexer, ReadUser,
' ReadUserExpression and ReadModel set a reader's Name, fill it from the document and return that
' same shared instance, so a later read overwrites an earlier result. SetUserParameter,
' SetModelParameter and UserExpression update a parameter or create it when it is missing,
' converting the caller's value to Inventor's internal centimetres or radians with Eh_2_Cm and
' MachNormalEnum. AllesDurchReichen copies prefixed user parameters from an assembly into every
' referenced document that has a user parameter of the same name.
Imports Inventor
Imports Microsoft.VisualBasic.FileSystem

Namespace myInvLib

    ''' <summary>
    ''' Every read and write except the final update in AllesDurchReichen goes through _oInvDocEdt,
    ''' which is fixed at construction and never replaced.
    ''' </summary>
    Public Class InvParaCls

        ''' <summary>
        ''' Only AllesDurchReichen uses the application reference, to update the active document
        ''' after distributing parameters.
        ''' </summary>
        Private ReadOnly _oInvApp As Inventor.Application = Nothing
        Private ReadOnly _oInvDocEdt As Inventor.Document = Nothing
        ''' <summary>
        ''' Name prefix that selects which assembly user parameters AllesDurchReichen distributes;
        ''' it stays Nothing until Prefix is set.
        ''' </summary>
        Private _cPrefixPara As String
        ''' <summary>
        ''' The three readers are created once per instance and reused by every read call, so each
        ''' one keeps the last name and result it read.
        ''' </summary>
        Private ReadOnly _inner As GetParameter_inner
        Private ReadOnly _user_inner As GetUserParameter_inner
        Private ReadOnly _model_inner As GetModelParameter_inner

        ''' <summary>
        ''' Binds to the application's ActiveEditDocument, which is the component being edited in
        ''' place when one is open inside an assembly, not necessarily the top-level document.
        ''' </summary>
        Sub New(ByVal oApp As Inventor.Application)
            _oInvApp = oApp
            _oInvDocEdt = oApp.ActiveEditDocument
            _inner = New GetParameter_inner(_oInvDocEdt)
            _user_inner = New GetUserParameter_inner(_oInvDocEdt)
            _model_inner = New GetModelParameter_inner(_oInvDocEdt)
        End Sub

        ''' <summary>
        '''   Check if a Inventor Doc is set and not nothing
        ''' </summary>
        ''' <param name="oDoc">Inventor Document</param>
        Sub New(ByVal oDoc As Document)
            ' Parent of an Inventor document is its Application, so this constructor ends with the
            ' same pair of references as the one taking the application.
            If Not oDoc Is Nothing Then
                _oInvDocEdt = oDoc
                _oInvApp = _oInvDocEdt.Parent
                _inner = New GetParameter_inner(_oInvDocEdt)
                _user_inner = New GetUserParameter_inner(_oInvDocEdt)
                _model_inner = New GetModelParameter_inner(_oInvDocEdt)

            Else
                ' A Nothing document is rejected at once, so every later member can rely on
                ' _oInvDocEdt being set.
                Throw New System.Exception("InvParameter : Keine Inventor Dokument übergeben an InvParameter !")
            End If

        End Sub

        ''' <summary>
        ''' close has no body; calling it releases nothing and the instance stays usable afterwards.
        ''' </summary>
        Public Sub close()
        End Sub

        ''' <summary>
        ''' The prefix is matched with ordinal, case-sensitive StartsWith, so "L_" does not match
        ''' "l_Breite"; an empty prefix matches every user parameter.
        ''' </summary>
        Public Property Prefix() As String
            Get
                Return _cPrefixPara
            End Get
            Set(Value As String)
                _cPrefixPara = Value
            End Set
        End Property

        ''' <summary>
        ''' Default indexer, used as para("Breite").Value: it reads any kind of parameter through
        ''' GetWerte and returns the shared reader, whose contents change on the next indexer call,
        ''' so copy Value and Unit before reading another name.
        ''' </summary>
        Default Public ReadOnly Property Read(ByVal cParameterName As String) As GetParameter_inner
            Get
                _inner.Name = cParameterName
                _inner.GetWerte()
                Return _inner
            End Get
        End Property

        ''' <summary>
        ''' Searches only user parameters, with the same number formatting as the default indexer.
        ''' </summary>
        Public ReadOnly Property ReadUser(ByVal cParameterName As String) As GetUserParameter_inner
            Get
                _user_inner.Name = cParameterName
                _user_inner.GetUserWerte()
                Return _user_inner
            End Get
        End Property

        ''' <summary>
        ''' Shares _user_inner with ReadUser; after this call both Value and Expression return the
        ''' expression text rather than a formatted number.
        ''' </summary>
        Public ReadOnly Property ReadUserExpression(ByVal cParameterName As String) As GetUserParameter_inner
            Get
                _user_inner.Name = cParameterName
                _user_inner.GetUserExpression()
                Return _user_inner
            End Get
        End Property

        ''' <summary>
        ''' Searches only ModelParameters, so a user parameter of the same name gives "0" in "mm"
        ''' through the reader's catch block.
        ''' </summary>
        Public ReadOnly Property ReadModel(ByVal cParameterName As String) As GetModelParameter_inner
            Get
                _model_inner.Name = cParameterName
                _model_inner.GetModelWerte()
                Return _model_inner
            End Get
        End Property

        ''' <summary>
        ''' The edited document must be an assembly: otherwise the cast below throws and the catch
        ''' block only reports the error. The first loop logs the prefixed source parameters; the
        ''' second writes each of them into every referenced document holding a user parameter of
        ''' that name, counting copies and skipped files.
        ''' </summary>
        Public Sub AllesDurchReichen()
            ' The counters count parameter and document pairs, not files: two prefixed parameters
            ' present in three referenced files, one of them read-only, give 4 copies and 2
            ' read-only hits.
            Dim lErrorProtected As Long = 0
            Dim lErrorNotModify As Long = 0
            Dim lArbeitsProtected As Long = 0

            ' The first message sent to myInvTools.SendToInfoWnd is always "ON", before any report
            ' text.
            Call myInvTools.SendToInfoWnd("ON")
            'parameterj reintun

            Call myInvTools.SendToInfoWnd("AllesDurchReichen...")
            Call myInvTools.SendToInfoWnd(" ")
            ' If Prefix is still Nothing, StartsWith below throws ArgumentNullException and the
            ' run ends in the catch block before anything is copied.
            Call myInvTools.SendToInfoWnd("Prefix : " & _cPrefixPara)
            Call myInvTools.SendToInfoWnd(" ")
            Call myInvTools.SendToInfoWnd("Ausgangswerte :")
            ' Everything up to and including the summary lines runs inside this Try, so one
            ' failure anywhere stops the rest of the distribution.
            Try

                Dim oAssyDoc = CType(_oInvDocEdt, Inventor.AssemblyDocument)
                Dim oDocReferences As DocumentsEnumerator
                Dim oUserParas As UserParameters
                Dim oUserPara, oArbeitsUserPara As UserParameter
                Dim slength As String

                ' AllReferencedDocuments includes documents referenced at any depth, so nested
                ' subassemblies and their parts are reached without recursion.
                oDocReferences = oAssyDoc.AllReferencedDocuments

                oUserParas = oAssyDoc.ComponentDefinition.Parameters.UserParameters
                For Each oUserPara In oUserParas
                    With oUserPara

                        If (.Name.StartsWith(_cPrefixPara, StringComparison.Ordinal)) Then
                            ' Value is the internal database value; it is converted to the
                            ' assembly's default display length units only for this log line.
                            slength = oAssyDoc.UnitsOfMeasure.GetStringFromValue(oUserPara.Value, UnitsTypeEnum.kDefaultDisplayLengthUnits)
                            Call myInvTools.SendToInfoWnd("Parameter :" & .Name & " - " & slength)
                        End If

                    End With
                Next


                Call myInvTools.SendToInfoWnd(" ")
                Dim cEh As String

                ' Walks the same collection again, so the names tried below are the prefixed names
                ' logged above.
                For Each oUserPara In oUserParas
                    With oUserPara

                        If (.Name.StartsWith(_cPrefixPara, StringComparison.Ordinal)) Then
                            ' The whole reference list is walked once per prefixed parameter.
                            For Each oRefDoc As Document In oDocReferences

                                ' Part documents take this branch; every other document type goes
                                ' to the else branch and is cast to an assembly.
                                If oRefDoc.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
                                    Dim oPartDoc As PartDocument = oRefDoc
                                    Try
                                        ' Item throws when the name is missing; the catch turns
                                        ' that into Nothing, so the document is skipped without
                                        ' being counted.
                                        oArbeitsUserPara = oPartDoc.ComponentDefinition.Parameters.UserParameters.Item(.Name)
                                    Catch
                                        oArbeitsUserPara = Nothing
                                    End Try

                                    If IsNothing(oArbeitsUserPara) Then 'Fehlerfall
                                        Continue For 'gibt gar keinen Param
                                    End If

                                    ' Two checks must pass before writing: Inventor must report
                                    ' the document as modifiable, and the file's read-only
                                    ' attribute must be clear. Each failure is logged and counted
                                    ' separately.
                                    If oRefDoc.IsModifiable = True Then
                                        If (GetAttr(oRefDoc.FullFileName) And FileAttribute.ReadOnly) = 0 Then
                                            cEh = oPartDoc.UnitsOfMeasure.GetStringFromValue(oUserPara.Value, UnitsTypeEnum.kDefaultDisplayLengthUnits)
                                            Call myInvTools.SendToInfoWnd("Datei : " & oRefDoc.FullFileName & " - Parameter :" & .Name & " - " & cEh)
                                            ' Value, Comment and Units are copied in that order;
                                            ' the value is the internal one, so no unit conversion
                                            ' happens between source and target.
                                            oArbeitsUserPara.Value = oUserPara.Value
                                            oArbeitsUserPara.Comment = oUserPara.Comment
                                            oArbeitsUserPara.Units = oUserPara.Units
                                            lArbeitsProtected = lArbeitsProtected + 1 'Zählen
                                        Else
                                            ' A read-only file is reported, but the loop continues
                                            ' with the next referenced document.
                                            Call myInvTools.SendToInfoWnd("Datei schreibgeschützt : " & oRefDoc.FullFileName & " - Parameter :" & .Name)
                                            lErrorProtected = lErrorProtected + 1 'Zählen
                                        End If
                                    Else
                                        Call myInvTools.SendToInfoWnd("Datei not IsModifiable : " & oRefDoc.FullFileName & " - Parameter :" & .Name)
                                        lErrorNotModify = lErrorNotModify + 1 'Zählen
                                    End If

                                Else
                                    ' Mirror of the part branch, reaching the user parameters
                                    ' through the assembly component definition.
                                    Dim oAssyRefDoc = CType(oRefDoc, Inventor.AssemblyDocument)
                                    Try
                                        oArbeitsUserPara = oAssyRefDoc.ComponentDefinition.Parameters.UserParameters.Item(.Name)
                                    Catch
                                        oArbeitsUserPara = Nothing
                                    End Try

                                    If IsNothing(oArbeitsUserPara) Then 'Fehlerfall
                                        Continue For 'gibt gar keinen Param
                                    End If

                                    If oRefDoc.IsModifiable = True Then
                                        If (GetAttr(oRefDoc.FullFileName) And FileAttribute.ReadOnly) = 0 Then
                                            ' The log shows the source value in this subassembly's
                                            ' default display length units.
                                            cEh = oAssyRefDoc.UnitsOfMeasure.GetStringFromValue(oUserPara.Value, UnitsTypeEnum.kDefaultDisplayLengthUnits)
                                            Call myInvTools.SendToInfoWnd("Datei : " & oRefDoc.FullFileName & " - Parameter :" & .Name & " - " & cEh)
                                            oArbeitsUserPara.Value = oUserPara.Value
                                            oArbeitsUserPara.Comment = oUserPara.Comment
                                            oArbeitsUserPara.Units = oUserPara.Units
                                            lArbeitsProtected = lArbeitsProtected + 1 'Zählen
                                        Else
                                            Call myInvTools.SendToInfoWnd("Datei schreibgeschützt : " & oRefDoc.FullFileName & " - Parameter :" & .Name)
                                            lErrorProtected = lErrorProtected + 1 'Zählen
                                        End If
                                    Else
                                        Call myInvTools.SendToInfoWnd("Datei not IsModifiable : " & oRefDoc.FullFileName & " - Parameter :" & .Name)
                                        lErrorNotModify = lErrorNotModify + 1 'Zählen
                                    End If
                                End If

                            Next
                        End If 'Parameter vergleich
                    End With

                Next
                ' A single update after all copies recomputes the application's active document,
                ' which need not be _oInvDocEdt when the instance was built from a passed
                ' document.
                _oInvApp.ActiveDocument.Update()

                'Abschlus-User_Information
                Call myInvTools.SendToInfoWnd("------------------------------------")
                Call myInvTools.SendToInfoWnd("  ")
                Call myInvTools.SendToInfoWnd("Zusammenfassung : ")
                ' Zero counts print nothing, so a run where no referenced document has a prefixed
                ' parameter shows only the header and separator lines.
                If lArbeitsProtected = 0 Then
                    'nix
                Else
                    ' The "000" format pads to three digits: 4 gives "004", while 1234 still
                    ' prints "1234".
                    Call myInvTools.SendToInfoWnd(lArbeitsProtected.ToString("000") & " - Parameter verteilt / Baugruppe aktualisiert!")
                End If
                If lErrorProtected = 0 Then
                    'nix
                Else
                    Call myInvTools.SendToInfoWnd(lErrorProtected.ToString("000") & " - Dateien sind schreibgeschützt, haben Parameter und konnten nicht aktualisiert werten !!!!!!!")
                End If
                If lErrorNotModify = 0 Then
                    'nix
                Else
                    Call myInvTools.SendToInfoWnd(lErrorNotModify.ToString("000") & " - Dateien sind nicht modifizierbar, haben Parameter und konnten nicht aktualisiert werten !!!!!!!")
                End If

                Call myInvTools.SendToInfoWnd("  ")
                Call myInvTools.SendToInfoWnd("------------------------------------")


            Catch ex As Exception
                ' Parameters written before the exception stay changed, and the update and summary
                ' are skipped when the failure comes earlier.
                Call myLib.ErrorCommon.Checkerror(ex, 0)
                Call myInvTools.SendToInfoWnd("Fehler : " & ex.Message)
                Call myInvTools.SendToInfoWnd("Fehler : " & ex.StackTrace)
            End Try
        End Sub

        ''' <summary>
        '''   Change/Add UserParameter to the active Part/Assembly Document and get back the 
        '''   guess result in mm for assemblies
        '''   guess result in inch for parts
        ''' </summary>
        ''' <param name="cName">Parameter</param>
        ''' <param name="cWert">Expression as value</param>
        ''' <param name="cEh">Unit of the value</param>
        ''' <returns>Expressation as string (guess result / need to convert by your self)</returns>
        Public Function UserExpression(ByVal cName As String, ByVal cWert As String, ByVal cEh As String) As String
            ' Finds the user parameter by name, or creates it when Item throws; Units is set
            ' before Expression, and the result is the expression text read back after Update, not
            ' a number.
            Dim oRet As UserParameter
            Dim oParas As Parameters = Nothing
            ' oParas is assigned only for part and assembly documents.
            If (_oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject) Then
                Dim odoc = CType(_oInvDocEdt, Inventor.PartDocument)
                oParas = odoc.ComponentDefinition.Parameters
            End If

            If (_oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject) Then
                Dim odoc = CType(_oInvDocEdt, Inventor.AssemblyDocument)
                oParas = odoc.ComponentDefinition.Parameters
            End If

            Try
                oRet = oParas.UserParameters.Item(cName)
            Catch
                ' A new parameter starts at 0 in the unit type from MachNormalEnum; its real value
                ' comes from the expression written below.
                oRet = oParas.UserParameters.AddByValue(cName, 0, MachNormalEnum(cEh))
            End Try
            oRet.Units = cEh
            oRet.Expression = cWert
            ' ExposedAsProperty publishes the parameter as a custom iProperty of the document.
            oRet.ExposedAsProperty = True
            _oInvDocEdt.Update()

            Return oRet.Expression

        End Function

        ''' <summary>
        '''   Change/Add UserParameter to the active Part/Assembly Document and get back the 
        '''   guess result in mm for assemblies
        '''   guess result in inch for parts
        ''' </summary>
        ''' <param name="cName">Parameter</param>
        ''' <param name="nWert">Expression as value</param>
        ''' <param name="cEh">Unit of the value</param>
        ''' <returns>double as value guess result in mm for assemblies / result in inch for parts</returns>
        Public Function SetUserParameter(ByVal cName As String, ByVal nWert As Double, ByVal cEh As String) As Double
            ' nWert is given in the unit cEh and converted through Eh_2_Cm, so 25 with "mm" is
            ' written as 2.5. The returned Value is read after Update, in those internal units.
            Dim oRet As UserParameter
            Dim oParas As Parameters = Nothing
            If (_oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject) Then
                Dim odoc As PartDocument = CType(_oInvDocEdt, Inventor.PartDocument)
                oParas = odoc.ComponentDefinition.Parameters
            End If

            If (_oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject) Then
                Dim odoc As AssemblyDocument = CType(_oInvDocEdt, Inventor.AssemblyDocument)
                oParas = odoc.ComponentDefinition.Parameters
            End If

            Try
                oRet = oParas.UserParameters.Item(cName)
            Catch
                ' UserParameters.AddByValue takes name, value and units; the value is already
                ' converted, and the assignment below writes the same number again.
                oRet = oParas.UserParameters.AddByValue(cName, Eh_2_Cm(nWert, cEh), MachNormalEnum(cEh))
            End Try
            ' An existing parameter keeps its identity; only its Value, Units and
            ' ExposedAsProperty change.
            oRet.Value = Eh_2_Cm(nWert, cEh)
            oRet.Units = cEh
            oRet.ExposedAsProperty = True
            _oInvDocEdt.Update()

            Return oRet.Value

        End Function

        ''' <summary>
        '''   Change/Add ModelParameter to the active Part/Assembly Document and get back the 
        '''   guess result in mm for assemblies
        '''   guess result in inch for parts
        ''' </summary>
        ''' <param name="cName">Parameter</param>
        ''' <param name="nWert">Expression as value</param>
        ''' <param name="cEh">Unit of the value</param>
        ''' <returns>double as value guess result in mm for assemblies / result in inch for parts</returns>
        Public Function SetModelParameter(ByVal cName As String, ByVal nWert As Double, ByVal cEh As String) As Double
            ' Same flow as SetUserParameter, but on model parameters; ModelParameters.AddByValue
            ' takes value, units and then name, unlike the user parameter collection.
            Dim oRet As ModelParameter
            Dim oParas As ModelParameters = Nothing
            If (_oInvDocEdt.DocumentType = DocumentTypeEnum.kPartDocumentObject) Then
                Dim odoc = CType(_oInvDocEdt, Inventor.PartDocument)
                oParas = odoc.ComponentDefinition.Parameters.ModelParameters
            End If

            If (_oInvDocEdt.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject) Then
                Dim odoc = CType(_oInvDocEdt, Inventor.AssemblyDocument)
                oParas = odoc.ComponentDefinition.Parameters.ModelParameters
            End If

            Try
                oRet = oParas.Item(cName)
            Catch
                oRet = oParas.AddByValue(Eh_2_Cm(nWert, cEh), MachNormalEnum(cEh), cName)
            End Try
            ' The value is written in internal units before Units is set, exactly as for user
            ' parameters.
            oRet.Value = Eh_2_Cm(nWert, cEh)
            oRet.Units = cEh
            oRet.ExposedAsProperty = True
            _oInvDocEdt.Update()

            Return oRet.Value

        End Function


        ''' <summary>
        ''' Converts to internal units: 25 "mm" gives 2.5 and 1.2 "m" gives 120 (centimetres), 1 "in"
        ''' gives 2.54 and 180 "grd" gives Pi (radians). Any other unit string, including "oE" or
        ''' Nothing, returns nwert unchanged.
        ''' </summary>
        Public Function Eh_2_Cm(ByVal nwert As Double, ByVal cEh As String) As Double

            ' Starting from nwert means any unit not listed below returns the input untouched.
            Eh_2_Cm = nwert

            Select Case cEh
                Case "mm"
                    Eh_2_Cm = (nwert / 10)
                Case "cm"
                    Eh_2_Cm = nwert
                Case "m"
                    Eh_2_Cm = nwert * 100
                Case "in"
                    Eh_2_Cm = nwert * 2.54
                Case "grd"
                    ' For example, 90 with "grd" gives about 1.5708, Inventor's internal radians.
                    Eh_2_Cm = nwert * Math.PI / 180

            End Select
        End Function

        ''' <summary>
        ''' This is the inverse of Eh_2_Cm: 2.5 with "mm" gives 25 and 120 with "m" gives 1.2. Any
        ''' other unit than mm, cm, m, in and grd returns nwert unchanged.
        ''' </summary>
        Public Function Cm_2_Eh(ByVal nwert As Double, ByVal cEh As String) As Double

            ' The default return makes unlisted units a pass-through, matching Eh_2_Cm.
            Cm_2_Eh = nwert

            Select Case cEh
                Case "mm"
                    Cm_2_Eh = (nwert * 10)
                Case "cm"
                    Cm_2_Eh = nwert
                Case "m"
                    Cm_2_Eh = (nwert / 100)
                Case "in"
                    Cm_2_Eh = nwert / 2.54
                Case "grd"
                    ' For example, 1.5708 with "grd" gives about 90 degrees.
                    Cm_2_Eh = nwert * 180 / Math.PI
            End Select
        End Function

        ''' <summary>
        ''' Maps the same unit strings to UnitsTypeEnum for AddByValue. Unlike the converters, an
        ''' unknown or Nothing unit falls back to millimetres, so such a parameter is created as a
        ''' millimetre length before its Units are set from cEh.
        ''' </summary>
        Public Function MachNormalEnum(ByVal cEh As String) As UnitsTypeEnum

            MachNormalEnum = UnitsTypeEnum.kMillimeterLengthUnits

            Select Case cEh
                Case "mm"
                    MachNormalEnum = UnitsTypeEnum.kMillimeterLengthUnits
                Case "cm"
                    MachNormalEnum = UnitsTypeEnum.kCentimeterLengthUnits
                Case "m"
                    MachNormalEnum = UnitsTypeEnum.kMeterLengthUnits
                Case "in"
                    MachNormalEnum = UnitsTypeEnum.kInchLengthUnits
                Case "grd"
                    MachNormalEnum = UnitsTypeEnum.kDegreeAngleUnits
                ' "oE" is the only key here without a case in Eh_2_Cm or Cm_2_Eh; it creates a
                ' unitless parameter, and its value passes through the converters unchanged.
                Case "oE"
                    MachNormalEnum = UnitsTypeEnum.kUnitlessUnits

            End Select

        End Function


        ''' <summary>
        ''' Reader for any parameter in the document's Parameters collection, whatever its kind; the
        ''' caller sets Name, then GetWerte fills Value and Unit.
        ''' </summary>
        Class GetParameter_inner
            Private _cParaName As String
            Private _cParaWert As String
            Private _cParaEinh As String
            ''' <summary>
            ''' The same document as the outer class, handed in by its constructor.
            ''' </summary>
            Private ReadOnly _oInvDocEdt As Inventor.Document = Nothing

            Sub New(ByVal oInvDocEdt As Inventor.Document)

                _oInvDocEdt = oInvDocEdt

            End Sub

            ReadOnly Property Value() As String
                Get
                    Return _cParaWert
                End Get
            End Property

            ReadOnly Property Unit() As String
                Get
                    ' An empty unit is replaced by "mm" and stored, so later reads also return
                    ' "mm".
                    If _cParaEinh.Length = 0 Then _cParaEinh = "mm"

                    Return _cParaEinh
                End Get
            End Property

            Public Property Name() As String
                Get
                    Return _cParaName
                End Get
                Set(Value As String)
                    _cParaName = Value
                End Set
            End Property

            ''' <summary>
            '''   Get the Value for the parameter. When part the value is unconverted, when assembly the result is converted to mm and
            '''   returned as value (Also when you want to read from a part or other document which is not open)
            ''' </summary>
            Public Sub GetWerte()

                ' cFormat follows the document's LengthDisplayPrecision for 0 to 4 decimals; any
                ' other precision keeps this whole-number format.
                Dim cFormat As String = "{0:0}"

                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                    Dim odoc As Inventor.PartDocument
                    odoc = CType(_oInvDocEdt, Inventor.PartDocument)
                    Select Case odoc.UnitsOfMeasure.LengthDisplayPrecision
                        Case 0
                            cFormat = "{0:0}"
                        Case 1
                            cFormat = "{0:0.0}"
                        Case 2
                            cFormat = "{0:0.00}"
                        Case 3
                            cFormat = "{0:0.000}"
                        Case 4
                            cFormat = "{0:0.0000}"
                    End Select

                    Dim oCompDoc As Inventor.PartComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.Parameter
                    Try
                        oPara = oCompDoc.Parameters.Item(_cParaName)
                        ' Value arrives in internal units and is converted back into the
                        ' parameter's own unit: 2.5 cm with Units "mm" gives 25, shown as "25.00"
                        ' at precision 2. String.Format uses the current culture, so the decimal
                        ' separator may be a comma.
                        Dim nWert As Double = Cm_2_Eh(oPara.Value, oPara.Units)

                        _cParaEinh = oPara.Units

                        ' An exact zero always becomes "0" whatever the precision, never "0.00".
                        If nWert.CompareTo(0.0#) = 0 Then
                            _cParaWert = "0"
                        Else
                            _cParaWert = String.Format(cFormat, nWert)
                        End If

                    Catch ex As Exception
                        ' A missing name or any other failure leaves the same result as a
                        ' zero-valued millimetre parameter.
                        _cParaWert = "0"
                        _cParaEinh = "mm"
                    End Try
                End If
                ' Repeats the part logic against the assembly's units and parameters; for any
                ' other document type neither branch runs, and the previous Value and Unit remain.
                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                    Dim odoc As Inventor.AssemblyDocument
                    odoc = CType(_oInvDocEdt, Inventor.AssemblyDocument)

                    Select Case odoc.UnitsOfMeasure.LengthDisplayPrecision
                        Case 0
                            cFormat = "{0:0}"
                        Case 1
                            cFormat = "{0:0.0}"
                        Case 2
                            cFormat = "{0:0.00}"
                        Case 3
                            cFormat = "{0:0.000}"
                        Case 4
                            cFormat = "{0:0.0000}"
                    End Select

                    Dim oCompDoc As Inventor.AssemblyComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.Parameter

                    Try
                        oPara = oCompDoc.Parameters.Item(_cParaName)
                        Dim nWert As Double = Cm_2_Eh(oPara.Value, oPara.Units)

                        _cParaEinh = oPara.Units
                        If nWert.CompareTo(0.0#) = 0 Then
                            _cParaWert = "0"
                        Else
                            _cParaWert = String.Format(cFormat, nWert)
                        End If

                    Catch ex As Exception
                        _cParaWert = "0"
                        _cParaEinh = "mm"
                    End Try
                End If
            End Sub

            ''' <summary>
            ''' Nested copy of the outer Cm_2_Eh with identical cases, used by GetWerte.
            ''' </summary>
            Public Function Cm_2_Eh(ByVal nwert As Double, ByVal cEh As String) As Double

                Cm_2_Eh = nwert

                Select Case cEh
                    Case "mm"
                        Cm_2_Eh = (nwert * 10)
                    Case "cm"
                        Cm_2_Eh = nwert
                    Case "m"
                        Cm_2_Eh = (nwert / 100)
                    Case "in"
                        Cm_2_Eh = nwert / 2.54
                    Case "grd"
                        Cm_2_Eh = nwert * 180 / Math.PI
                End Select
            End Function


        End Class 'GetParameter_inner

        ''' <summary>
        ''' Reader for user parameters only; its fields are Public, so callers can also set
        ''' cParaName or the results directly instead of going through Name.
        ''' </summary>
        Class GetUserParameter_inner
            Public cParaName As String
            Public cParaWert As String
            Public cParaEinh As String
            Public _oInvDocEdt As Inventor.Document = Nothing

            Sub New(ByVal oInvDocEdt As Inventor.Document)

                _oInvDocEdt = oInvDocEdt

            End Sub

            ReadOnly Property Value() As String
                Get
                    Return cParaWert
                End Get
            End Property

            ReadOnly Property Unit() As String
                Get
                    ' As in the general reader, an empty unit is replaced by "mm" and kept.
                    If cParaEinh.Length = 0 Then cParaEinh = "mm"

                    Return cParaEinh
                End Get
            End Property

            ''' <summary>
            ''' Expression and Value return the same field, whose content depends on whether
            ''' GetUserWerte or GetUserExpression ran last.
            ''' </summary>
            ReadOnly Property Expression() As String
                Get
                    Return cParaWert
                End Get
            End Property

            Public Property Name() As String
                Get
                    Return cParaName
                End Get
                Set(Value As String)
                    cParaName = Value
                End Set
            End Property

            ''' <summary>
            '''   Get the Value for the userparameter. When part the value is unconverted, when assembly the result is converted to mm and
            '''   returned as value (Also when you want to read from a part or other document which is not open)
            ''' </summary>
            Public Sub GetUserWerte()
                ' Same precision-based formatting, zero rule and fallback as GetWerte, applied to
                ' user parameters.
                Dim cFormat As String = "{0:0}"

                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                    Dim odoc As Inventor.PartDocument
                    odoc = CType(_oInvDocEdt, Inventor.PartDocument)
                    Select Case odoc.UnitsOfMeasure.LengthDisplayPrecision
                        Case 0
                            cFormat = "{0:0}"
                        Case 1
                            cFormat = "{0:0.0}"
                        Case 2
                            cFormat = "{0:0.00}"
                        Case 3
                            cFormat = "{0:0.000}"
                        Case 4
                            cFormat = "{0:0.0000}"
                    End Select

                    Dim oCompDoc As Inventor.PartComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.UserParameter

                    Try
                        ' Only UserParameters is searched, so a model parameter with this name
                        ' lands in the catch block.
                        oPara = oCompDoc.Parameters.UserParameters.Item(cParaName)
                        Dim nWert As Double = Cm_2_Eh(oPara.Value, oPara.Units)

                        cParaEinh = oPara.Units
                        If nWert.CompareTo(0.0#) = 0 Then
                            cParaWert = "0"
                        Else
                            cParaWert = String.Format(cFormat, nWert)
                        End If

                    Catch ex As Exception
                        cParaWert = "0"
                        cParaEinh = "mm"
                    End Try
                End If
                ' Assembly branch with the same steps; other document types leave the fields as
                ' they were.
                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                    Dim odoc As Inventor.AssemblyDocument
                    odoc = CType(_oInvDocEdt, Inventor.AssemblyDocument)

                    Select Case odoc.UnitsOfMeasure.LengthDisplayPrecision
                        Case 0
                            cFormat = "{0:0}"
                        Case 1
                            cFormat = "{0:0.0}"
                        Case 2
                            cFormat = "{0:0.00}"
                        Case 3
                            cFormat = "{0:0.000}"
                        Case 4
                            cFormat = "{0:0.0000}"
                    End Select

                    Dim oCompDoc As Inventor.AssemblyComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.UserParameter

                    Try
                        oPara = oCompDoc.Parameters.UserParameters.Item(cParaName)
                        Dim nWert As Double = Cm_2_Eh(oPara.Value, oPara.Units)

                        cParaEinh = oPara.Units
                        If nWert.CompareTo(0.0#) = 0 Then
                            cParaWert = "0"
                        Else
                            cParaWert = String.Format(cFormat, nWert)
                        End If

                    Catch ex As Exception
                        cParaWert = "0"
                        cParaEinh = "mm"
                    End Try
                End If
            End Sub

            ''' <summary>
            '''   Reads the expression and the unit of the userparameter from the document
            ''' </summary>
            Public Sub GetUserExpression()

                ' No formatting or conversion happens here: the expression text, such as "d0 * 2",
                ' is stored as Inventor holds it, together with its unit.
                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                    Dim odoc As Inventor.PartDocument
                    odoc = CType(_oInvDocEdt, Inventor.PartDocument)

                    Dim oCompDoc As Inventor.PartComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.UserParameter

                    Try
                        oPara = oCompDoc.Parameters.UserParameters.Item(cParaName)

                        cParaEinh = oPara.Units

                        cParaWert = oPara.Expression
                    Catch ex As Exception
                        cParaWert = "0"
                        cParaEinh = "mm"
                    End Try
                End If
                ' The assembly branch reads the same two properties; a missing name again yields
                ' "0" in "mm".
                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                    Dim odoc As Inventor.AssemblyDocument
                    odoc = CType(_oInvDocEdt, Inventor.AssemblyDocument)

                    Dim oCompDoc As Inventor.AssemblyComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.UserParameter

                    Try
                        oPara = oCompDoc.Parameters.UserParameters.Item(cParaName)
                        cParaEinh = oPara.Units

                        cParaWert = oPara.Expression

                    Catch ex As Exception
                        cParaWert = "0"
                        cParaEinh = "mm"
                    End Try
                End If
            End Sub

            ''' <summary>
            ''' Nested copy of the outer Cm_2_Eh, used by GetUserWerte.
            ''' </summary>
            Public Function Cm_2_Eh(ByVal nwert As Double, ByVal cEh As String) As Double

                Cm_2_Eh = nwert

                Select Case cEh
                    Case "mm"
                        Cm_2_Eh = (nwert * 10)
                    Case "cm"
                        Cm_2_Eh = nwert
                    Case "m"
                        Cm_2_Eh = (nwert / 100)
                    Case "in"
                        Cm_2_Eh = nwert / 2.54
                    Case "grd"
                        Cm_2_Eh = nwert * 180 / Math.PI
                End Select
            End Function


        End Class 'GetUserParameter_inner

        ''' <summary>
        ''' Model-parameter reader with the same fields, fallbacks and formatting as the
        ''' user-parameter reader, but no expression read.
        ''' </summary>
        Class GetModelParameter_inner
            Public cParaName As String
            Public cParaWert As String
            Public cParaEinh As String
            Public _oInvDocEdt As Inventor.Document = Nothing

            Sub New(ByVal oInvDocEdt As Inventor.Document)

                _oInvDocEdt = oInvDocEdt

            End Sub

            ReadOnly Property Value() As String
                Get
                    Return cParaWert
                End Get
            End Property

            ReadOnly Property Unit() As String
                Get
                    If cParaEinh.Length = 0 Then cParaEinh = "mm"

                    Return cParaEinh
                End Get
            End Property

            Public Property Name() As String
                Get
                    Return cParaName
                End Get
                Set(Value As String)
                    cParaName = Value
                End Set
            End Property

            ''' <summary>
            '''   Get the Value for the modelparameter. When part the value is unconverted, when assembly the result is converted to mm and
            '''   returned as value (Also when you want to read from a part or other document which is not open)
            ''' </summary>
            Public Sub GetModelWerte()
                ' The steps match GetWerte, except that the lookup is limited to model parameters.
                Dim cFormat As String = "{0:0}"

                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                    Dim odoc As Inventor.PartDocument
                    odoc = CType(_oInvDocEdt, Inventor.PartDocument)
                    Select Case odoc.UnitsOfMeasure.LengthDisplayPrecision
                        Case 0
                            cFormat = "{0:0}"
                        Case 1
                            cFormat = "{0:0.0}"
                        Case 2
                            cFormat = "{0:0.00}"
                        Case 3
                            cFormat = "{0:0.000}"
                        Case 4
                            cFormat = "{0:0.0000}"
                    End Select

                    Dim oCompDoc As Inventor.PartComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.ModelParameter

                    Try
                        ' Only ModelParameters is searched; user and reference parameters fall
                        ' into the catch block.
                        oPara = oCompDoc.Parameters.ModelParameters.Item(cParaName)
                        Dim nWert As Double = Cm_2_Eh(oPara.Value, oPara.Units)

                        cParaEinh = oPara.Units
                        If nWert.CompareTo(0.0#) = 0 Then
                            cParaWert = "0"
                        Else
                            cParaWert = String.Format(cFormat, nWert)
                        End If

                    Catch ex As Exception
                        cParaWert = "0"
                        cParaEinh = "mm"
                    End Try
                End If
                ' Assembly branch; other document types leave cParaWert and cParaEinh unchanged.
                If _oInvDocEdt.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                    Dim odoc As Inventor.AssemblyDocument
                    odoc = CType(_oInvDocEdt, Inventor.AssemblyDocument)

                    Select Case odoc.UnitsOfMeasure.LengthDisplayPrecision
                        Case 0
                            cFormat = "{0:0}"
                        Case 1
                            cFormat = "{0:0.0}"
                        Case 2
                            cFormat = "{0:0.00}"
                        Case 3
                            cFormat = "{0:0.000}"
                        Case 4
                            cFormat = "{0:0.0000}"
                    End Select

                    Dim oCompDoc As Inventor.AssemblyComponentDefinition = odoc.ComponentDefinition
                    Dim oPara As Inventor.ModelParameter

                    Try
                        oPara = oCompDoc.Parameters.ModelParameters.Item(cParaName)
                        Dim nWert As Double = Cm_2_Eh(oPara.Value, oPara.Units)

                        cParaEinh = oPara.Units
                        If nWert.CompareTo(0.0#) = 0 Then
                            cParaWert = "0"
                        Else
                            cParaWert = String.Format(cFormat, nWert)
                        End If

                    Catch ex As Exception
                        cParaWert = "0"
                        cParaEinh = "mm"
                    End Try
                End If
            End Sub


            ''' <summary>
            ''' Nested copy of the outer Cm_2_Eh, used by GetModelWerte.
            ''' </summary>
            Public Function Cm_2_Eh(ByVal nwert As Double, ByVal cEh As String) As Double

                Cm_2_Eh = nwert

                Select Case cEh
                    Case "mm"
                        Cm_2_Eh = (nwert * 10)
                    Case "cm"
                        Cm_2_Eh = nwert
                    Case "m"
                        Cm_2_Eh = (nwert / 100)
                    Case "in"
                        Cm_2_Eh = nwert / 2.54
                    Case "grd"
                        Cm_2_Eh = nwert * 180 / Math.PI
                End Select
            End Function

        End Class 'GetModelParameter_inner


    End Class

End Namespace
