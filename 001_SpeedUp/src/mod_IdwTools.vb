' Builds summary tables and a collected surface finish note on the active sheet of the open
' drawing. The fit path counts fit-toleranced dimensions and reads each one as a row of four
' strings into the shared flat array aPassListe. It then sorts those rows by size, blanks and cuts
' repeated rows, and adds a custom table. The inspection path does the same with three strings per
' inspection dimension in oPruefTabele, without sorting or removing repeats. The surface path
' collects the sheet's surface texture symbols, drops those whose fourteen compared properties
' match an earlier one, and lays copies of the rest out in a row between two bracket sketched
' symbols. The helpers rely on the module fields _oApp, oDrawDoc and oSheet, which an entry point
' must set before calling them.
Imports Inventor
Module mod_IdwTools
    ''' <summary>
    ''' Format patterns: four decimals for absolute limits and relative deviations, three for the
    ''' nominal size.
    ''' </summary>
    Const cAbs = "0.0000"
    Const cRel = "0.0000"
    Const cMass = "0.000"
    ''' <summary>
    ''' Flat table data with four cells per row, in the order nominal, fit, absolute limits,
    ''' deviations; row r occupies indices r*4 to r*4+3, which is the row-by-row layout
    ''' CustomTables.Add reads.
    ''' </summary>
    Dim aPassListe() As String
    ''' <summary>
    ''' Same layout with three cells per row: nominal, the label value and the inspection rate.
    ''' </summary>
    Dim oPruefTabele() As String
    Dim nZeile, nPZeile As Integer
    ''' <summary>
    ''' Row count left after DeleteDoppelt blanks repeated rows; DeleteArray shrinks the array to
    ''' it.
    ''' </summary>
    Dim nZeileDel As Integer
    Dim _oApp As Inventor.Application
    Dim oDrawDoc As Inventor.DrawingDocument
    Dim oSheet As Inventor.Sheet
    Dim i As Integer


    ''' <summary>
    ''' Reads every fit tolerance on the active sheet into aPassListe. Each dimension's tolerance is
    ''' switched to a display type for reading and then set back to its saved type, so every listed
    ''' dimension goes through two SetToFits calls per row.
    ''' </summary>
    Sub ErstelleAbmassTabelle()
        Dim oDim As Inventor.DrawingDimension
        Dim oDimensions As Inventor.DrawingDimensions
        Dim sHoleNeu, sShaftNeu, sHole, sShaft As String
        Dim onLine As String = vbNewLine

        Dim nTolTyp As Integer

        ' The running application is the one the add-in was loaded into.
        _oApp = SpeedUpSrv.InventorApplication

        ' Exit if no documents are open
        If _oApp.Documents.Count = 0 Then
            MsgBox("Nix offen ?!?!?!?")
            Exit Sub
        End If

        ' Exit if active document is not a drawing document
        If Not _oApp.ActiveDocument.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            MsgBox("Nur in Zeichnungen verfügbar!")
            Exit Sub
        End If
        oDrawDoc = _oApp.ActiveDocument

        oSheet = oDrawDoc.ActiveSheet
        oDimensions = oSheet.DrawingDimensions

        '-----------------------------------------------------------------------------------------------------
        'Abmaße ermitteln:
        '-----------------------------------------------------------------------------------------------------
        nZeile = 0
        nPZeile = 0
        ' The first two passes only size the array: one row per linear, show-size or
        ' show-tolerance fit, and for stacked fits one row for the hole and one for the shaft when
        ' each is non-empty.
        For Each oDim In oDimensions
            If oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsLinearTolerance Or oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsShowSizeTolerance Or oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsShowTolerance Then
                nZeile = nZeile + 1
            End If
        Next
        For Each oDim In oDimensions
            If oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsStackedTolerance Then
                If Len(oDim.Tolerance.HoleTolerance) > 0 Then nZeile = nZeile + 1
                If Len(oDim.Tolerance.ShaftTolerance) > 0 Then nZeile = nZeile + 1
            End If
        Next

        ' With no fit on the sheet nothing is allocated and only the message below is shown.
        If nZeile > 0 Then
            'Abmaße vorhanden
            ReDim aPassListe(nZeile * 4 - 1)
            ' From here on nZeile counts the rows filled so far. After the loops it equals the
            ' number of rows that SortArray and DeleteDoppelt use; DeleteArray then lowers it to
            ' the distinct rows that CreateTable uses.
            nZeile = 0

            'Abmaße/Passmaße ermitteln:
            For Each oDim In oDimensions
                If oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsLinearTolerance Or oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsShowSizeTolerance Or oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsShowTolerance Then
                    ' Original type and fit strings are saved so they can be written back after
                    ' reading.
                    nTolTyp = oDim.Tolerance.ToleranceType
                    sHole = oDim.Tolerance.HoleTolerance
                    sShaft = oDim.Tolerance.ShaftTolerance
                    ' N/V placeholders become empty strings before they are passed to SetToFits.
                    If sHole = "N/V" Then sHole = ""
                    If sShaft = "N/V" Then sShaft = ""
                    ' Forcing the show-size type means every row of this loop is read from the
                    ' same display type, whatever the dimension's own type is.
                    oDim.Tolerance.SetToFits(ToleranceTypeEnum.kLimitsFitsShowSizeTolerance, sHole, sShaft)

                    '-----------------------------------------------------------------------
                    aPassListe(nZeile * 4 + 0) = Format(oDim.ModelValue * 10, cMass)
                    sHoleNeu = oDim.Tolerance.HoleTolerance
                    sShaftNeu = oDim.Tolerance.ShaftTolerance
                    ' N/A readbacks become empty, so the fit column only joins real hole and shaft
                    ' codes.
                    If sHoleNeu = "N/A" Then sHoleNeu = ""
                    If sShaftNeu = "N/A" Then sShaftNeu = ""
                    aPassListe(nZeile * 4 + 1) = sHoleNeu & sShaftNeu
                    ' Upper and lower values share one cell, split by a line break, so each table
                    ' row shows both limits.
                    aPassListe(nZeile * 4 + 2) = Format(oDim.ModelValue * 10 + oDim.Tolerance.Upper * 10, cAbs) & onLine & Format(oDim.ModelValue * 10 + oDim.Tolerance.Lower * 10, cAbs)
                    aPassListe(nZeile * 4 + 3) = Format(oDim.Tolerance.Upper * 10, cRel) & onLine & Format(oDim.Tolerance.Lower * 10, cRel)
                    'Wieder zurückschreiben
                    oDim.Tolerance.SetToFits(CType(nTolTyp, ToleranceTypeEnum), sHole, sShaft)

                    nZeile = nZeile + 1
                End If
            Next
            '-----------------------------------------------------------------------------------------------------
            'nochmal mit Abmaße
            '-----------------------------------------------------------------------------------------------------
            For Each oDim In oDimensions
                ' Stacked fits give separate rows: the shaft alone via show-tolerance, then the
                ' hole alone via show-size, and each row is followed by restoring both strings.
                If oDim.Tolerance.ToleranceType = ToleranceTypeEnum.kLimitsFitsStackedTolerance Then
                    nTolTyp = oDim.Tolerance.ToleranceType
                    sHole = oDim.Tolerance.HoleTolerance
                    sShaft = oDim.Tolerance.ShaftTolerance
                    If sHole = "N/V" Then sHole = ""
                    If sShaft = "N/V" Then sShaft = ""
                    ' nZeile moves on after each written row, so the shaft and hole rows never
                    ' share a slot.
                    If Len(sShaft) > 0 Then
                        oDim.Tolerance.SetToFits(ToleranceTypeEnum.kLimitsFitsShowTolerance, "", sShaft)
                        aPassListe(nZeile * 4 + 0) = Format(oDim.ModelValue * 10, cMass)
                        sHoleNeu = oDim.Tolerance.HoleTolerance
                        sShaftNeu = oDim.Tolerance.ShaftTolerance
                        If sHoleNeu = "N/A" Then sHoleNeu = ""
                        If sShaftNeu = "N/A" Then sShaftNeu = ""
                        aPassListe(nZeile * 4 + 1) = sHoleNeu & sShaftNeu
                        aPassListe(nZeile * 4 + 2) = Format(oDim.ModelValue * 10 + oDim.Tolerance.Upper * 10, cAbs) & onLine & Format(oDim.ModelValue * 10 + oDim.Tolerance.Lower * 10, cAbs)
                        aPassListe(nZeile * 4 + 3) = Format(oDim.Tolerance.Upper * 10, cRel) & onLine & Format(oDim.Tolerance.Lower * 10, cRel)
                        oDim.Tolerance.SetToFits(CType(nTolTyp, ToleranceTypeEnum), sHole, sShaft)
                        nZeile = nZeile + 1
                    End If
                    If sHole.Length > 0 Then
                        oDim.Tolerance.SetToFits(ToleranceTypeEnum.kLimitsFitsShowSizeTolerance, sHole, "")
                        aPassListe(nZeile * 4 + 0) = Format(oDim.ModelValue * 10, cMass)
                        sHoleNeu = oDim.Tolerance.HoleTolerance
                        sShaftNeu = oDim.Tolerance.ShaftTolerance
                        If sHoleNeu = "N/A" Then sHoleNeu = ""
                        If sShaftNeu = "N/A" Then sShaftNeu = ""
                        aPassListe(nZeile * 4 + 1) = sHoleNeu & sShaftNeu
                        aPassListe(nZeile * 4 + 2) = Format(oDim.ModelValue * 10 + oDim.Tolerance.Upper * 10, cAbs) & onLine & Format(oDim.ModelValue * 10 + oDim.Tolerance.Lower * 10, cAbs)
                        aPassListe(nZeile * 4 + 3) = Format(oDim.Tolerance.Upper * 10, cRel) & onLine & Format(oDim.Tolerance.Lower * 10, cRel)
                        oDim.Tolerance.SetToFits(CType(nTolTyp, ToleranceTypeEnum), sHole, sShaft)
                        nZeile = nZeile + 1
                    End If
                End If
            Next
            '-----------------------------------------------------------------------------------------------------
            SortArray()
            DeleteDoppelt()
            ' The copies blanked to "0" sort to the end, where DeleteArray cuts them off.
            SortArray()
            ' DeleteArray keeps the first nZeileDel rows and sets nZeile to that count, which
            ' CreateTable passes as the row count.
            DeleteArray()
            CreateTable()
        Else
            'Keine Abmaße vorhanden
            MsgBox("Keine Passungen gefunden!")
        End If

    End Sub
    ''' <summary>
    ''' Collects the inspection dimensions of the active sheet, three cells per row, and adds them
    ''' as a table.
    ''' </summary>
    Sub ErstellePruefTabelle()
        _oApp = SpeedUpSrv.InventorApplication
        Dim oDim As DrawingDimension
        Dim oDimensions As DrawingDimensions

        ' Exit if no documents are open
        If _oApp.Documents.Count = 0 Then
            MsgBox("Nix offen ?!?!?!?")
            Exit Sub
        End If

        ' Exit if active document is not a drawing document
        If Not _oApp.ActiveDocument.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            MsgBox("Nur in Zeichnungen verfügbar!")
            Exit Sub
        End If
        oDrawDoc = _oApp.ActiveDocument

        oSheet = oDrawDoc.ActiveSheet
        oDimensions = oSheet.DrawingDimensions
        '-----------------------------------------------------------------------------------------------------
        'Prüfmaße ermitteln:
        '-----------------------------------------------------------------------------------------------------
        nPZeile = 0
        ' This pass only sizes oPruefTabele.
        For Each oDim In oDimensions
            If oDim.IsInspectionDimension Then nPZeile = nPZeile + 1
        Next
        If nPZeile = 0 Then
            MsgBox("kein Prüfmaß gefunden")
            Exit Sub
        End If
        ' Exactly three cells per counted dimension; the fill loop below tests the same property,
        ' so it fills the array completely.
        ReDim oPruefTabele(nPZeile * 3 - 1)
        nPZeile = 0
        'Prüfmaße ermitteln:
        For Each oDim In oDimensions
            If oDim.IsInspectionDimension Then
                oPruefTabele(nPZeile * 3 + 0) = Format(oDim.ModelValue * 10, cMass)
                Dim shpStr As String = "", strPruefRate As String = ""
                ' The initial values only give the ByRef arguments their types; the call fills all
                ' three.
                Dim oShape As InspectionDimensionShapeEnum = InspectionDimensionShapeEnum.kRoundedEndsInspectionBorder
                oDim.GetInspectionDimensionData(oShape, shpStr, strPruefRate)
                ' A missing text becomes "-" so that no table cell is Nothing.
                If IsNothing(shpStr) Then shpStr = "-"
                If IsNothing(strPruefRate) Then strPruefRate = "-"
                oPruefTabele(nPZeile * 3 + 1) = shpStr
                oPruefTabele(nPZeile * 3 + 2) = strPruefRate
                nPZeile = nPZeile + 1
            End If
        Next
        ' nPZeile now equals the number of filled rows, which CreatePTable uses.
        CreatePTable()
    End Sub

    ''' <summary>
    ''' Orders rows by nominal size, largest first. For each row i it finds the first later row
    ''' whose nominal is larger and swaps the two whole rows; repeating this nZeile times settles
    ''' the order. Example: nominals 3, 5, 4 become 5, 3, 4 at i=0 and 5, 4, 3 at i=1. The cells
    ''' hold text, so the assignment to smMin and the comparison convert them to Double, and a
    ''' blanked "0" sorts after any positive size.
    ''' </summary>
    Private Sub SortArray()
        Dim smMin As Double
        Dim nPMin, nPSwap As Integer
        For o As Integer = 0 To nZeile - 1
            'Aktiven Eintrag suchen:
            For i As Integer = 0 To nZeile - 1
                smMin = aPassListe(i * 4 + 0)
                nPMin = i
                nPSwap = i
                For n As Integer = i + 1 To nZeile - 1
                    If aPassListe(n * 4 + 0) > smMin Then
                        nPSwap = n
                        Exit For
                    End If
                Next
                ' Werden die Felder getauscht ?
                If nPMin <> nPSwap Then
                    ' Rows are passed by their start offsets, row*4.
                    SwapArryPos(nPMin * 4, nPSwap * 4)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Blanks every row whose nominal and fit strings both equal those of an earlier non-blank row,
    ''' writing "0" into all four cells, and counts the rows left in nZeileDel. Blanked rows have
    ''' length 1 and are skipped as a base, so three equal rows lower the count by two.
    ''' </summary>
    Private Sub DeleteDoppelt()
        Dim smTemp, smTempPass As String
        nZeileDel = nZeile
        ' With four rows or fewer nothing is removed; DeleteArray uses the same limit, and
        ' nZeileDel already equals nZeile here.
        If nZeile <= 4 Then Exit Sub
        For a As Integer = 0 To nZeile - 1
            smTemp = aPassListe(a * 4 + 0)
            smTempPass = aPassListe(a * 4 + 1)
            If smTemp.Length > 1 Then
                For b As Integer = a + 1 To nZeile - 1
                    If smTemp = aPassListe(b * 4 + 0) And smTempPass = aPassListe(b * 4 + 1) Then
                        'Kopie löschen
                        aPassListe(b * 4 + 0) = "0"
                        aPassListe(b * 4 + 1) = "0"
                        aPassListe(b * 4 + 2) = "0"
                        aPassListe(b * 4 + 3) = "0"
                        nZeileDel = nZeileDel - 1
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Relies on the second sort having moved every blanked row behind the kept ones, so the first
    ''' nZeileDel rows are the kept ones.
    ''' </summary>
    Private Sub DeleteArray()
        If nZeile <= 4 Then Exit Sub
        ' The buffer carries the kept cells across the ReDim, which clears aPassListe because
        ' Preserve is not used.
        Dim aBuffer(nZeileDel * 4) As String
        For i As Integer = 0 To nZeileDel * 4 - 1 Step 1
            aBuffer(i + 0) = aPassListe(i + 0)
        Next
        ' nZeile is lowered here, and CreateTable then reads it as the row count.
        nZeile = nZeileDel
        ReDim aPassListe(nZeile * 4)
        For i As Integer = 0 To nZeile * 4 - 1 Step 1
            aPassListe(i + 0) = aBuffer(i + 0)
        Next
    End Sub

    ''' <summary>
    ''' a and b are the start indices of two rows; all four cells are exchanged so that a row's
    ''' values stay together.
    ''' </summary>
    Private Sub SwapArryPos(ByVal a As Integer, ByVal b As Integer)
        Dim Maß1 As String = aPassListe(a + 0)
        Dim Pass1 As String = aPassListe(a + 1)
        Dim abs1 As String = aPassListe(a + 2)
        Dim rel1 As String = aPassListe(a + 3)
        Dim Maß2 As String = aPassListe(b + 0)
        Dim Pass2 As String = aPassListe(b + 1)
        Dim abs2 As String = aPassListe(b + 2)
        Dim rel2 As String = aPassListe(b + 3)

        'swap
        aPassListe(b + 0) = Maß1
        aPassListe(b + 1) = Pass1
        aPassListe(b + 2) = abs1
        aPassListe(b + 3) = rel1

        aPassListe(a + 0) = Maß2
        aPassListe(a + 1) = Pass2
        aPassListe(a + 2) = abs2
        aPassListe(a + 3) = rel2
    End Sub

    ''' <summary>
    ''' Adds the fit table to the sheet stored by ErstelleAbmassTabelle, with nZeile rows read row
    ''' by row from aPassListe. Position (15, 15) and the column widths are in sheet centimetres.
    ''' </summary>
    Private Sub CreateTable()
        'Tabellendimensionen festlegen:
        Dim sHeader(3) As String
        Dim dWidth(3) As Double
        Dim oAbm As CustomTable
        Dim oAbmFormatInvt As TableFormat
        sHeader(0) = "Maß"
        sHeader(1) = "Pass."
        sHeader(2) = "Abs."
        sHeader(3) = "Rel."
        dWidth(0) = 2.4
        dWidth(1) = 2.2
        dWidth(2) = 2.4
        dWidth(3) = 2.4
        oAbm = oSheet.CustomTables.Add("Abmaße", _oApp.TransientGeometry.CreatePoint2d(15, 15), 4, nZeile, sHeader, aPassListe, dWidth, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
        ' Inventor collections count from 1, so these lines center the fit column and the
        ' absolute-limit column.
        oAbm.Columns(2).ValueHorizontalJustification = HorizontalTextAlignmentEnum.kAlignTextCenter
        oAbm.Columns(3).ValueHorizontalJustification = HorizontalTextAlignmentEnum.kAlignTextCenter

        'Formatierung Zentrieren und Umbruch
        oAbmFormatInvt = oSheet.CustomTables.CreateTableFormat
        oAbm.HeadingPlacement = HeadingPlacementEnum.kHeadingAtBottom
        oAbmFormatInvt.OutsideLineWeight = 0.1
        oAbmFormatInvt.InsideLineWeight = 0.05
        oAbm.OverrideFormat = oAbmFormatInvt
    End Sub

    ''' <summary>
    ''' Same construction for the inspection table, with three columns and nPZeile rows, placed at
    ''' the same point as the fit table.
    ''' </summary>
    Private Sub CreatePTable()
        'Tabellendimensionen festlegen:
        Dim sHeader(2) As String
        Dim dWidth(2) As Double
        Dim orPTabelle As CustomTable
        Dim orPTabelleFormatInvt As TableFormat
        sHeader(0) = "Maß"
        sHeader(1) = "Bezeichnung"
        sHeader(2) = "Prüfrate"
        dWidth(0) = 2.4
        dWidth(1) = 2.2
        dWidth(2) = 2.4
        orPTabelle = oSheet.CustomTables.Add("Prüfmaße", _oApp.TransientGeometry.CreatePoint2d(15, 15), 3, nPZeile, sHeader, oPruefTabele, dWidth, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
        ' Column 3 is the inspection rate.
        orPTabelle.Columns(3).ValueHorizontalJustification = HorizontalTextAlignmentEnum.kAlignTextCenter

        'Formatierung Zentrieren und Umbruch
        orPTabelleFormatInvt = oSheet.CustomTables.CreateTableFormat
        orPTabelle.HeadingPlacement = HeadingPlacementEnum.kHeadingAtBottom
        orPTabelleFormatInvt.OutsideLineWeight = 0.1
        orPTabelleFormatInvt.InsideLineWeight = 0.05
        orPTabelle.OverrideFormat = orPTabelleFormatInvt
    End Sub

    ''' <summary>
    ''' Builds a collected surface finish note at the sheet's upper right. The closing bracket is
    ''' placed first, then one copy of each distinct surface texture symbol leftwards, then the
    ''' opening bracket. Each step moves X further left by an estimated width, so the order of
    ''' placements matters.
    ''' </summary>
    Public Sub OberflaechenSammelangabe()
        Dim sBegin As String = "Klammer Auf"
        Dim sEnd As String = "Klammer Zu"
        ' Centimetres of sheet width allowed per character when estimating a symbol's width.
        Dim om As Double = 0.22       'Zeichnungsmaßstab
        _oApp = SpeedUpSrv.InventorApplication

        ' Exit if no documents are open
        If _oApp.Documents.Count = 0 Then
            MsgBox("Nix offen ?!?!?!?")
            Exit Sub
        End If

        ' Exit if active document is not a drawing document
        Dim oDrawDoc As DrawingDocument
        If Not _oApp.ActiveDocument.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            MsgBox("Nur in Zeichnungen verfügbar!")
            Exit Sub
        End If
        oDrawDoc = _oApp.ActiveDocument


        'KlammerAuf-Symbol erstellen
        KlammerAuf(oDrawDoc)
        'Klammerzu-Symbol erstellen
        KlammerZu(oDrawDoc)

        Dim oSheet As Inventor.Sheet = oDrawDoc.ActiveSheet
        Dim a As Long, b As Long
        Dim oSTSym, cSTSym As Object
        Dim STColl As Inventor.SurfaceTextureSymbols = oSheet.SurfaceTextureSymbols
        ' Count is taken before any symbol is added, so the loops below cover only the symbols
        ' present at the start, not the copies placed later.
        Dim nCntSTSym As Integer = STColl.Count
        ' nCopy(k) is 0 for a symbol kept as original; otherwise it holds the 1-based index of the
        ' earlier symbol it repeats.
        Dim nCopy(nCntSTSym + 1) As Integer
        ' Number of properties compared below; a symbol counts as a repeat only when all of them
        ' match.
        Dim nAnz As Integer = 14

        'Collection für Original-Symbole erstellen ...
        Dim colSymORG As Inventor.ObjectCollection
        colSymORG = _oApp.TransientObjects.CreateObjectCollection

        Dim oSketchSymbolDefinitionKammerAuf As Inventor.SketchedSymbolDefinition
        Dim oSketchSymbolKammerAuf As SketchedSymbol
        Dim cSTSymbol As Inventor.SurfaceTextureSymbol
        Dim oTempColOfPoints As Inventor.ObjectCollection
        Dim oTransGeo As Inventor.TransientGeometry

        'Startpunkt für die Platzierung
        ' The note is laid out leftwards from its start point, 2 cm inside the sheet's upper right corner.
        Dim dStartPointX As Double = oSheet.Width - 2
        Dim dStartPointY As Double = oSheet.Height - 2

        ' Surface-Texture-Object-Collection mit allen vorhandenen Oberflächen erstellen
        ' und Prüfarry vorbereiten ...
        For a = 1 To nCntSTSym
            colSymORG.Add(STColl.Item(a))
            nCopy(a) = 0
        Next

        'Gleiche Oberflächen ermitteln und Prüfarry vorbereiten
        For a = 1 To nCntSTSym
            oSTSym = colSymORG(a)
            Dim strOrg As String = " ORIGINAL"
            Debug.Print(a & " " & oSTSym.Definition.FirstRequirement & " ...")
            'Hier das eigentliche Vergleichen, bei gleichem Symbol die Nummer
            'in das Kopie-Array nCopy eintragen ...
            If nCopy(a) = 0 Then
                If a < nCntSTSym Then
                    For b = a + 1 To nCntSTSym
                        'Nur die Nicht-Replikate filtern ...
                        If nCopy(b) = 0 Then
                            Dim nPassCheck As Integer = 0
                            cSTSym = colSymORG(b)
                            'Check den Datensatz von cSTSym auf "oSTSym" ...
                            If oSTSym.AdditionalProductionMethod = cSTSym.AdditionalProductionMethod Then nPassCheck += 1
                            If oSTSym.AdditionalRoughness = cSTSym.AdditionalRoughness Then nPassCheck += 1
                            If oSTSym.AdditionalSamplingLength = cSTSym.AdditionalSamplingLength Then nPassCheck += 1
                            If oSTSym.AllAroundSymbol = cSTSym.AllAroundSymbol Then nPassCheck += 1
                            If oSTSym.ForceTail = cSTSym.ForceTail Then nPassCheck += 1
                            If oSTSym.LayDirection = cSTSym.LayDirection Then nPassCheck += 1
                            If oSTSym.MachiningAllowance = cSTSym.MachiningAllowance Then nPassCheck += 1
                            If oSTSym.Majority = cSTSym.Majority Then nPassCheck += 1
                            If oSTSym.MaximumRoughness = cSTSym.MaximumRoughness Then nPassCheck += 1
                            If oSTSym.MinimumRoughness = cSTSym.MinimumRoughness Then nPassCheck += 1
                            If oSTSym.ProductionMethod = cSTSym.ProductionMethod Then nPassCheck += 1
                            If oSTSym.SamplingLength = cSTSym.SamplingLength Then nPassCheck += 1
                            If oSTSym.SurfaceTextureType = cSTSym.SurfaceTextureType Then nPassCheck += 1
                            If oSTSym.SurfaceWaviness = cSTSym.SurfaceWaviness Then nPassCheck += 1

                            ' One differing property is enough to keep b as a separate symbol.
                            If nPassCheck = nAnz Then
                                nCopy(b) = a 'b ist replikat von a ...
                            End If
                        End If
                    Next
                End If
            Else
                strOrg = " (COPY of " & nCopy(a) & ")"
            End If

            Debug.Print(a & " -> " & strOrg)
        Next

        Debug.Print("Inserting Surface-Texture-Symbols ...")

        'Oberflächensymbole setzen ...
        oTransGeo = _oApp.TransientGeometry
        oTempColOfPoints = _oApp.TransientObjects.CreateObjectCollection

        ' The closing bracket goes first at the start point, the right end of the note, at scale
        ' 1; its definition is found by name and placed once.
        For a = 1 To oDrawDoc.SketchedSymbolDefinitions.Count
            If oDrawDoc.SketchedSymbolDefinitions.Item(a).Name = sEnd Then
                oSketchSymbolDefinitionKammerAuf = oDrawDoc.SketchedSymbolDefinitions.Item(sEnd)

                'Und noch das Symbol an sich platzieren
                oSketchSymbolKammerAuf = oSheet.SketchedSymbols.Add(oSketchSymbolDefinitionKammerAuf, oTransGeo.CreatePoint2d(dStartPointX, dStartPointY), , 1)
                Exit For
            End If
        Next

        'Oberflächensymbole ohne Kopien platzieren
        For a = 1 To nCntSTSym
            ' Only originals are copied into the note.
            If nCopy(a) = 0 Then
                oSTSym = colSymORG.Item(a)
                ' Estimates the symbol's width in characters: allowance length plus 3, plus 1 when
                ' an additional production method exists, plus the longest of the other texts (cut
                ' to 60 % above 6 characters), plus 1. Example: allowance "0.2" and an
                ' 11-character production method give nX 6.6 stored as 7, a total of 3+3+0+7+1 =
                ' 14, and X moves left by 14*0.22 = 3.08 cm.
                Dim nLenMAch As Integer = Len(oSTSym.MachiningAllowance)
                Dim nLenPMet As Integer = Len(oSTSym.ProductionMethod)
                Dim nLenAdProd As Integer = Len(oSTSym.AdditionalProductionMethod)
                Dim nLenSamp As Integer = Len(oSTSym.SamplingLength)
                Dim nLenAdSamp As Integer = Len(oSTSym.AdditionalSamplingLength) + 1 + Len(oSTSym.AdditionalRoughness)
                Dim nLenAdSampWav As Integer = Len(oSTSym.AdditionalSamplingLength) + 1 + Len(oSTSym.SurfaceWaviness)
                Dim nX As Integer = 0

                If nLenPMet > nX Then nX = nLenPMet
                If nLenAdProd > nX Then nX = nLenAdProd
                If nLenSamp > nX Then nX = nLenSamp
                If nLenAdSamp > nX Then nX = nLenAdSamp
                If nLenAdSampWav > nX Then nX = nLenAdSampWav

                If nX > 6 Then
                    ' Assignment to the Integer rounds the product to a whole number.
                    nX = 0.6 * nX
                End If
                If nLenAdProd > 0 Then nLenAdProd = 1
                Dim nLenTotal As Integer = nLenMAch + 3 + nLenAdProd + nX + 1

                'Platzieren ...
                dStartPointX = dStartPointX - (nLenTotal * om)

                oTempColOfPoints.Clear()
                oTempColOfPoints.Add(oTransGeo.CreatePoint2d(dStartPointX, dStartPointY))
                ' A basic symbol with empty texts is created first and then given all fourteen
                ' properties of the original, the same set the comparison uses.
                cSTSymbol = oSheet.SurfaceTextureSymbols.Add(oTempColOfPoints, SurfaceTextureTypeEnum.kBasicSurfaceType, False, False, False, "", "", "", "", "", "")

                '-----------------------------
                'Übernehmen aller Eigenschaften
                '-----------------------------
                cSTSymbol.SurfaceTextureType = oSTSym.SurfaceTextureType
                cSTSymbol.ForceTail = oSTSym.ForceTail
                cSTSymbol.Majority = oSTSym.Majority
                cSTSymbol.LayDirection = oSTSym.LayDirection
                cSTSymbol.AllAroundSymbol = oSTSym.AllAroundSymbol
                cSTSymbol.MaximumRoughness = oSTSym.MaximumRoughness
                cSTSymbol.MinimumRoughness = oSTSym.MinimumRoughness
                cSTSymbol.AdditionalRoughness = oSTSym.AdditionalRoughness
                cSTSymbol.ProductionMethod = oSTSym.ProductionMethod
                cSTSymbol.AdditionalProductionMethod = oSTSym.AdditionalProductionMethod
                cSTSymbol.MachiningAllowance = oSTSym.MachiningAllowance
                cSTSymbol.SamplingLength = oSTSym.SamplingLength
                cSTSymbol.AdditionalSamplingLength = oSTSym.AdditionalSamplingLength
                cSTSymbol.SurfaceWaviness = oSTSym.SurfaceWaviness
            End If
        Next a

        ' Leaves a further 1 cm gap before the opening bracket, which is placed only if a
        ' definition of that name exists.
        dStartPointX -= 1
        'Klammer Auf platzieren ...
        b = 0
        For a = 1 To oDrawDoc.SketchedSymbolDefinitions.Count
            If oDrawDoc.SketchedSymbolDefinitions.Item(a).Name = sBegin Then
                b = a
                Exit For
            End If
        Next
        If b > 0 Then
            oSketchSymbolDefinitionKammerAuf = oDrawDoc.SketchedSymbolDefinitions.Item(sBegin)
            oSketchSymbolKammerAuf = oSheet.SketchedSymbols.Add(oSketchSymbolDefinitionKammerAuf, oTransGeo.CreatePoint2d(dStartPointX, dStartPointY), , 1)
        End If

    End Sub

    ''' <summary>
    ''' Returns the "Klammer Auf" definition after deleting every placed symbol of that name on the
    ''' active sheet. When the lookup by name throws because the definition is missing, the Catch
    ''' branch builds it: an arc 0.2 wide and 1.05 high through (0.2, 0.05), (0, 0.55) and (0.2,
    ''' 1.1), bulging left, with its insertion point at the origin. That branch reads _oApp, so the
    ''' caller must set it first.
    ''' </summary>
    Public Function KlammerAuf(ByVal oDrawDoc As Inventor.DrawingDocument) As Inventor.SketchedSymbolDefinition
        Try
            Dim oSymDef As Inventor.SketchedSymbolDefinitions
            oSymDef = oDrawDoc.SketchedSymbolDefinitions
            ' löschen
            For Each oSymbol As Inventor.SketchedSymbol In oDrawDoc.ActiveSheet.SketchedSymbols
                If oSymbol.Name = "Klammer Auf" Then oSymbol.Delete()
            Next

            Return oSymDef.Item("Klammer Auf")

        Catch ex As Exception

            Dim oSymbolDef As Inventor.SketchedSymbolDefinition

            oSymbolDef = oDrawDoc.SketchedSymbolDefinitions.Add("Klammer Auf")

            Dim oSketch As Inventor.DrawingSketch
            ' Edit hands the definition's sketch back in oSketch; ExitEdit(True) below saves the
            ' drawn geometry.
            oSymbolDef.Edit(oSketch)

            Dim oPoint1 As Inventor.Point2d
            Dim oPoint2 As Inventor.Point2d
            Dim oPoint3 As Inventor.Point2d

            oPoint1 = _oApp.TransientGeometry.CreatePoint2d(0.2, 0.05)
            oPoint2 = _oApp.TransientGeometry.CreatePoint2d(0.2, 1.1)
            oPoint3 = _oApp.TransientGeometry.CreatePoint2d(0, 0.55)
            oSketch.SketchArcs.AddByThreePoints(oPoint1, oPoint3, oPoint2)

            Dim oSpecialPoint As Inventor.SketchPoint
            oSpecialPoint = oSketch.SketchPoints.Add(_oApp.TransientGeometry.CreatePoint2d(0, 0) _
                                                 , True)
            ' The origin point is marked as insertion point, the point that lands on the
            ' coordinates given to SketchedSymbols.Add.
            oSpecialPoint.InsertionPoint = True
            oSymbolDef.ExitEdit(True)

            Return oSymbolDef
        End Try
    End Function

    ''' <summary>
    ''' Mirrors KlammerAuf for "Klammer Zu": the arc runs through (0, 0.05), (0.2, 0.55) and (0,
    ''' 1.1), bulging right, with the same origin insertion point and the same need for _oApp.
    ''' </summary>
    Private Function KlammerZu(ByVal oDrawDoc As Inventor.DrawingDocument) As Inventor.SketchedSymbolDefinition

        Try
            Dim oSymDef As Inventor.SketchedSymbolDefinitions
            oSymDef = oDrawDoc.SketchedSymbolDefinitions
            ' löschen
            For Each oSymbol As Inventor.SketchedSymbol In oDrawDoc.ActiveSheet.SketchedSymbols
                If oSymbol.Name = "Klammer Zu" Then oSymbol.Delete()
            Next

            Return oSymDef.Item("Klammer Zu")

        Catch ex As Exception

            Dim oSymbolDef As Inventor.SketchedSymbolDefinition

            oSymbolDef = oDrawDoc.SketchedSymbolDefinitions.Add("Klammer Zu")

            Dim oSketch As Inventor.DrawingSketch
            oSymbolDef.Edit(oSketch)

            Dim oPoint1 As Inventor.Point2d
            Dim oPoint2 As Inventor.Point2d
            Dim oPoint3 As Inventor.Point2d

            oPoint1 = _oApp.TransientGeometry.CreatePoint2d(0, 0.05)
            oPoint2 = _oApp.TransientGeometry.CreatePoint2d(0, 1.1)
            oPoint3 = _oApp.TransientGeometry.CreatePoint2d(0.2, 0.55)
            oSketch.SketchArcs.AddByThreePoints(oPoint1, oPoint3, oPoint2)

            Dim oSpecialPoint As Inventor.SketchPoint
            oSpecialPoint = oSketch.SketchPoints.Add(_oApp.TransientGeometry.CreatePoint2d(0, 0) _
                                                 , True)
            oSpecialPoint.InsertionPoint = True

            oSymbolDef.ExitEdit(True)

            Return oSymbolDef
        End Try
    End Function

End Module
