' Brings the Inventor document that was active when the instance was built into line with template
' files and name-mapping tables from the configuration. For parts and assemblies it copies
' display, sketch, modeling and unit settings from a template document, then deletes local styles
' that are not in use. For drawings, IdwUp purges unreferenced borders, title blocks and sketched
' symbols, then copies definitions and settings from the template drawing. It then swaps sheet
' title blocks and borders by configured name pairs, and finally remaps the styles and layers of
' objects on the active sheet through lookup tables. Each method casts the captured document to
' the type it needs, and all progress text goes through DebugMessage.
Imports Inventor
Imports System.Reflection
Imports SpeedUp.MyInvLib.mod_Inventor
Imports SpeedUp.myLib
Imports SpeedUp.myLib.ErrorCommon
Imports SpeedUp.MyInvLib.myInvTools

Namespace myCnvLib
''' <summary>
''' Holds one document and one configuration for its whole life. The admin forms get a reference to
''' this instance and call its public methods, so every action they trigger works on the same
''' document.
''' </summary>
Public Class myCnv
  ''' <summary>
  ''' Supplies the template paths Cnv.IPT, Cnv.IAM and Cnv.IDW and the row tables Title, Border,
  ''' ExChange and ExLayer; every template and mapping lookup in this class reads from it.
  ''' </summary>
  Private _myCfg As myLib.myCfgCls
  Private _oApp As Inventor.Application
  ''' <summary>
  ''' Read once from ActiveDocument in the constructor. Activating another document later does not
  ''' retarget this instance; a new instance is needed for that.
  ''' </summary>
  Private _oDoc As Inventor.Document

  Private _iptFrm As frm_IptAdm
  Private _iamFrm As frm_IamAdm
  Private _idwFrm As frm_IdwAdm

  Private _adminMode As Boolean = False

  ''' <summary>
  ''' set3 is the running Inventor application. Only the document active at this moment is kept, so
  ''' the caller must activate the target document before constructing.
  ''' </summary>
  Public Sub New(set3 As Inventor.Application, cfg As myLib.myCfgCls)
    _oApp = set3
    _oDoc = _oApp.ActiveDocument
    _myCfg = cfg
  End Sub


  ''' <summary>
  ''' Passed to IdwUpdateStyles to pick which drawing style collection is cleaned. Members are
  ''' compared only for equality, so they act as single choices, not bit flags: 1 Or 2 gives 3,
  ''' which selects dimension styles and not balloons plus centre marks. The values 20 and 21 keep
  ''' the standard and object-default choices apart from the per-object style kinds.
  ''' </summary>
  Public Enum ChkIdwStyle
    ChkAll = 0
    ChkStandardStyle = 20
    ChkObjectDefaults = 21
    ChkBalloonStyles = 1
    ChkCentermarkStyles = 2
    ChkDimensionStyles = 3
    ChkFeatureControlFrameStyles = 4
    ChkHoleTableStyles = 5
    ChkLayers = 6
    ChkLeaderStyles = 7
    ChkPartsListStyles = 8
    ChkRevisionTableStyles = 9
    ChkSurfaceTextureStyles = 10
    ChkTableStyles = 11
    ChkTextStyles = 12

  End Enum

  ''' <summary>
  ''' Used by IptUpdateStyles; ChkAll (0) runs all three cleanups and each other value runs exactly
  ''' one of them.
  ''' </summary>
  Public Enum ChkIptStyle
    ChkAll = 0
    ChkRenderStyle = 1
    ChkLightStyle = 2
    ChkMaterial = 3
  End Enum

  ''' <summary>
  ''' Same layout and values as the part selector, consumed by IamUpdateStyles.
  ''' </summary>
  Public Enum ChkIamStyle
    ChkAll = 0
    ChkRenderStyle = 1
    ChkLightStyle = 2
    ChkMaterial = 3
  End Enum

  ''' <summary>
  ''' Opens the part admin form modally and hands it this instance, so the form can run individual
  ''' steps. Control returns here only after the dialog closes.
  ''' </summary>
  Public Sub IptAdm()
    Dim myFrm As New frm_IptAdm
    myFrm.myCnv = Me
    myFrm.Text = "Admin Mode ..."
    myFrm.ShowDialog()
  End Sub

  Public Sub IamAdm()
    Dim myFrm As New frm_IamAdm
    myFrm.myCnv = Me
    myFrm.Text = "Admin Mode ..."
    myFrm.ShowDialog()
  End Sub

  Public Sub IdwAdm()
    Dim myFrm As New frm_IdwAdm
    myFrm.myCnv = Me
    myFrm.Text = "Admin Mode ..."
    myFrm.ShowDialog()
  End Sub

  ''' <summary>
  ''' Runs the part steps in a fixed order: settings are copied from the template first, then unused
  ''' local render, lighting and material styles are removed.
  ''' </summary>
  Public Sub IptUp()
    IptResUpdate()
    IptUpdateStyles(ChkIptStyle.ChkAll)
  End Sub

  Public Sub IamUp()
    IamResUpdate()
    IamUpdateStyles(ChkIamStyle.ChkAll)
  End Sub

  ''' <summary>
  ''' Drawing order matters. The purge runs before the template copy, so only definitions that
  ''' existed beforehand can be deleted. Title blocks and borders are swapped only after the copy,
  ''' because ChangeTitle and ChangeBoarder look the new names up among the document's own
  ''' definitions and do nothing when a name is absent. ExChange runs last, on the resulting styles.
  ''' </summary>
  Public Sub IdwUp()
    Idw_Purge()
    IdwResUpdate()
    Call ChangeTitleBlocks()
    Call ChangeBoarders()
    Call ExChange()
  End Sub

  Public Sub IdwPurge()
    Idw_Purge()
  End Sub

  ''' <summary>
  ''' Requires a drawing document. A border, title block or sketched symbol definition is deleted
  ''' only when IsReferenced is False, so anything placed on a sheet survives.
  ''' </summary>
  Public Sub Idw_Purge()

    Dim oDrawDoc As Inventor.DrawingDocument
    oDrawDoc = TryCast(_oDoc, Inventor.DrawingDocument)


    Dim oBorderDefinitions As Inventor.BorderDefinitions
    oBorderDefinitions = oDrawDoc.BorderDefinitions

    DebugMessage("Rahmen löschen ...", 0)
    For Each oBorderDefinition As Inventor.BorderDefinition In oBorderDefinitions

      If oBorderDefinition.IsReferenced = False Then
        DebugMessage(oBorderDefinition.Name, 0)
        oBorderDefinition.Delete()
      End If

    Next

    Dim oTitleBlockDefinitions As Inventor.TitleBlockDefinitions
    oTitleBlockDefinitions = oDrawDoc.TitleBlockDefinitions

    DebugMessage("Schriftfeld löschen ...", 0)
    For Each oTitleBlockDefinition As Inventor.TitleBlockDefinition In oTitleBlockDefinitions

      If (oTitleBlockDefinition.IsReferenced = False) Then
        DebugMessage(oTitleBlockDefinition.Name, 0)
        oTitleBlockDefinition.Delete()
      End If

    Next

    Dim oSketchedSymbolDefinitions As Inventor.SketchedSymbolDefinitions = oDrawDoc.SketchedSymbolDefinitions
    DebugMessage("Schriftfeld löschen ...", 0)
    For Each oSketchedSymbolDefinition As Inventor.SketchedSymbolDefinition In oSketchedSymbolDefinitions

      If (oSketchedSymbolDefinition.IsReferenced = False) Then
        DebugMessage(oSketchedSymbolDefinition.Name, 0)
        oSketchedSymbolDefinition.Delete()
      End If

    Next

    _oApp.StatusBarText = "Zeichnungs Purge ist fertiggestellt !"
    DebugMessage("Fertig !!!", 0)
  End Sub

  ''' <summary>
  ''' Opens the part template invisibly (second Open argument False) and copies settings from it
  ''' property by property onto the captured part. There is no rollback: if an assignment throws,
  ''' the values copied before it stay applied, a message box shows the error, and the template is
  ''' closed.
  ''' </summary>
  Public Sub IptResUpdate()

    Dim oPartDoc As Inventor.PartDocument
    Dim oTplDoc As Inventor.PartDocument = Nothing


    oPartDoc = TryCast(_oDoc, Inventor.PartDocument)
    Try

      ' The existence check gives the user a clear message and leaves the document untouched,
      ' instead of letting Documents.Open throw.
      If System.IO.File.Exists(_myCfg.Cnv.IPT) = True Then
        DebugMessage("Load Template ...", 0)
        oTplDoc = CType(_oApp.Documents.Open(_myCfg.Cnv.IPT, False), Inventor.PartDocument)
      Else
        System.Windows.Forms.MessageBox.Show("Die Vorlagen Datei " & _myCfg.Cnv.IPT & " konnte nicht geöffnet werden !", "Cnv", MessageBoxButtons.OK)
        Return
      End If
      DebugMessage("", 0)
      DebugMessage("Set IPT DisplaySettings", 0)
      oPartDoc.DisplaySettings.DepthDimming = oTplDoc.DisplaySettings.DepthDimming
      oPartDoc.DisplaySettings.DisplaySilhouettes = oTplDoc.DisplaySettings.DisplaySilhouettes
      oPartDoc.DisplaySettings.EdgeColor = oTplDoc.DisplaySettings.EdgeColor
      oPartDoc.DisplaySettings.HiddenLineDimmingPercent = oTplDoc.DisplaySettings.HiddenLineDimmingPercent
      oPartDoc.DisplaySettings.NewWindowDisplayMode = oTplDoc.DisplaySettings.NewWindowDisplayMode
      oPartDoc.DisplaySettings.NewWindowProjectionType = oTplDoc.DisplaySettings.NewWindowProjectionType
      oPartDoc.DisplaySettings.NewWindowShowAmbientShadows = oTplDoc.DisplaySettings.NewWindowShowAmbientShadows
      oPartDoc.DisplaySettings.NewWindowShowGroundPlane = oTplDoc.DisplaySettings.NewWindowShowGroundPlane
      oPartDoc.DisplaySettings.NewWindowShowGroundReflections = oTplDoc.DisplaySettings.NewWindowShowGroundReflections
      oPartDoc.DisplaySettings.NewWindowShowGroundShadows = oTplDoc.DisplaySettings.NewWindowShowGroundShadows
      oPartDoc.DisplaySettings.NewWindowShowObjectShadows = oTplDoc.DisplaySettings.NewWindowShowObjectShadows
      oPartDoc.DisplaySettings.SolidLinesForHiddenEdges = oTplDoc.DisplaySettings.SolidLinesForHiddenEdges

      DebugMessage("Set IPT SketchSettings", 0)
      oPartDoc.SketchSettings.DisplayLineWeights = oTplDoc.SketchSettings.DisplayLineWeights
      oPartDoc.SketchSettings.LineWeightType = oTplDoc.SketchSettings.LineWeightType
      oPartDoc.SketchSettings.MinorLinesPerMajorGridLine = oTplDoc.SketchSettings.MinorLinesPerMajorGridLine
      oPartDoc.SketchSettings.SnapsPerMinorGrid = oTplDoc.SketchSettings.SnapsPerMinorGrid
      oPartDoc.SketchSettings.UpperLimitForFirstRangeOfLineWeights = oTplDoc.SketchSettings.UpperLimitForFirstRangeOfLineWeights
      oPartDoc.SketchSettings.UpperLimitForSecondRangeOfLineWeights = oTplDoc.SketchSettings.UpperLimitForSecondRangeOfLineWeights
      oPartDoc.SketchSettings.UpperLimitForThirdRangeOfLineWeights = oTplDoc.SketchSettings.UpperLimitForThirdRangeOfLineWeights
      ' The 3D sketch bend radius is copied only for parts; IamResUpdate has no counterpart to
      ' this line.
      oPartDoc.Sketch3DSettings.AutoBendRadius = oTplDoc.Sketch3DSettings.AutoBendRadius

      DebugMessage("Set IPT ModelingSettings", 0)
      oPartDoc.ModelingSettings.AdaptivelyUsedInAssembly = oTplDoc.ModelingSettings.AdaptivelyUsedInAssembly
      oPartDoc.ModelingSettings.AdvancedFeatureValidation = oTplDoc.ModelingSettings.AdvancedFeatureValidation
      ' AllowSectioningThruPart and CompactModelHistory are part-only here; the assembly version
      ' skips both.
      oPartDoc.ModelingSettings.AllowSectioningThruPart = oTplDoc.ModelingSettings.AllowSectioningThruPart
      oPartDoc.ModelingSettings.CompactModelHistory = oTplDoc.ModelingSettings.CompactModelHistory
      oPartDoc.ModelingSettings.InitialDrawingViewHeight = oTplDoc.ModelingSettings.InitialDrawingViewHeight
      oPartDoc.ModelingSettings.InitialDrawingViewWidth = oTplDoc.ModelingSettings.InitialDrawingViewWidth
      oPartDoc.ModelingSettings.MaintainEnhancedGraphicsDetail = oTplDoc.ModelingSettings.MaintainEnhancedGraphicsDetail
      oPartDoc.ModelingSettings.Snap3DAngle = oTplDoc.ModelingSettings.Snap3DAngle
      oPartDoc.ModelingSettings.Snap3DDistance = oTplDoc.ModelingSettings.Snap3DDistance
      oPartDoc.ModelingSettings.SolidBodyNamePrefix = oTplDoc.ModelingSettings.SolidBodyNamePrefix
      oPartDoc.ModelingSettings.SurfaceBodyNamePrefix = oTplDoc.ModelingSettings.SurfaceBodyNamePrefix
      oPartDoc.ModelingSettings.TappedHoleDiameter = oTplDoc.ModelingSettings.TappedHoleDiameter
      oPartDoc.ModelingSettings.UpdateLegacyHoles = oTplDoc.ModelingSettings.UpdateLegacyHoles

      DebugMessage("Set IPT UnitsOfMeasure", 0)
      oPartDoc.UnitsOfMeasure.AngleDisplayPrecision = oTplDoc.UnitsOfMeasure.AngleDisplayPrecision
      oPartDoc.UnitsOfMeasure.AngleUnits = oTplDoc.UnitsOfMeasure.AngleUnits
      oPartDoc.UnitsOfMeasure.LengthDisplayPrecision = oTplDoc.UnitsOfMeasure.LengthDisplayPrecision
      oPartDoc.UnitsOfMeasure.LengthUnits = oTplDoc.UnitsOfMeasure.LengthUnits
      oPartDoc.UnitsOfMeasure.MassUnits = oTplDoc.UnitsOfMeasure.MassUnits
      oPartDoc.UnitsOfMeasure.TimeUnits = oTplDoc.UnitsOfMeasure.TimeUnits

      ' Close(True) skips saving, so the template file on disk is never changed by this copy.
      oTplDoc.Close(True)

    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show("Das Update konnte nicht durchgeführt werden " & Err.Description, "Cnv", MessageBoxButtons.OK)
      If oTplDoc IsNot Nothing Then oTplDoc.Close(True)

    End Try

    DebugMessage("", 0)
    DebugMessage("Fertig !!!", 0)
    ' The status bar text is set even when the catch block ran. It is not set when the template
    ' file was missing, because that path returns early.
    _oApp.StatusBarText = "IPT Resource update ist fertiggestellt !"
  End Sub

  ''' <summary>
  ''' Mirrors IptResUpdate for assemblies, with the same template-open, copy, close-without-saving
  ''' and error handling. It copies a smaller set of modeling settings and no 3D sketch setting.
  ''' </summary>
  Public Sub IamResUpdate()

    Dim oAsmDoc As Inventor.AssemblyDocument
    Dim oTplDoc As Inventor.AssemblyDocument = Nothing

    oAsmDoc = TryCast(_oDoc, Inventor.AssemblyDocument)
    Try

      If System.IO.File.Exists(_myCfg.Cnv.IAM) = True Then
        DebugMessage("Load Template ...", 0)
        oTplDoc = CType(_oApp.Documents.Open(_myCfg.Cnv.IAM, False), Inventor.AssemblyDocument)
      Else
        System.Windows.Forms.MessageBox.Show("Die Vorlagen Datei " & _myCfg.Cnv.IAM & " konnte nicht geöffnet werden !", "Cnv", MessageBoxButtons.OK)
        Return
      End If

      DebugMessage("", 0)
      DebugMessage("Set IAM DisplaySettings", 0)
      oAsmDoc.DisplaySettings.DepthDimming = oTplDoc.DisplaySettings.DepthDimming
      oAsmDoc.DisplaySettings.DisplaySilhouettes = oTplDoc.DisplaySettings.DisplaySilhouettes
      oAsmDoc.DisplaySettings.EdgeColor = oTplDoc.DisplaySettings.EdgeColor
      oAsmDoc.DisplaySettings.HiddenLineDimmingPercent = oTplDoc.DisplaySettings.HiddenLineDimmingPercent
      oAsmDoc.DisplaySettings.NewWindowDisplayMode = oTplDoc.DisplaySettings.NewWindowDisplayMode
      oAsmDoc.DisplaySettings.NewWindowProjectionType = oTplDoc.DisplaySettings.NewWindowProjectionType
      oAsmDoc.DisplaySettings.NewWindowShowAmbientShadows = oTplDoc.DisplaySettings.NewWindowShowAmbientShadows
      oAsmDoc.DisplaySettings.NewWindowShowGroundPlane = oTplDoc.DisplaySettings.NewWindowShowGroundPlane
      oAsmDoc.DisplaySettings.NewWindowShowGroundReflections = oTplDoc.DisplaySettings.NewWindowShowGroundReflections
      oAsmDoc.DisplaySettings.NewWindowShowGroundShadows = oTplDoc.DisplaySettings.NewWindowShowGroundShadows
      oAsmDoc.DisplaySettings.NewWindowShowObjectShadows = oTplDoc.DisplaySettings.NewWindowShowObjectShadows
      oAsmDoc.DisplaySettings.SolidLinesForHiddenEdges = oTplDoc.DisplaySettings.SolidLinesForHiddenEdges
      DebugMessage("Set IAM SketchSettings", 0)
      oAsmDoc.SketchSettings.DisplayLineWeights = oTplDoc.SketchSettings.DisplayLineWeights
      oAsmDoc.SketchSettings.LineWeightType = oTplDoc.SketchSettings.LineWeightType
      oAsmDoc.SketchSettings.MinorLinesPerMajorGridLine = oTplDoc.SketchSettings.MinorLinesPerMajorGridLine
      oAsmDoc.SketchSettings.SnapsPerMinorGrid = oTplDoc.SketchSettings.SnapsPerMinorGrid
      oAsmDoc.SketchSettings.UpperLimitForFirstRangeOfLineWeights = oTplDoc.SketchSettings.UpperLimitForFirstRangeOfLineWeights
      oAsmDoc.SketchSettings.UpperLimitForSecondRangeOfLineWeights = oTplDoc.SketchSettings.UpperLimitForSecondRangeOfLineWeights
      oAsmDoc.SketchSettings.UpperLimitForThirdRangeOfLineWeights = oTplDoc.SketchSettings.UpperLimitForThirdRangeOfLineWeights

      DebugMessage("Set IAM ModelingSettings", 0)
      oAsmDoc.ModelingSettings.AdaptivelyUsedInAssembly = oTplDoc.ModelingSettings.AdaptivelyUsedInAssembly
      oAsmDoc.ModelingSettings.AdvancedFeatureValidation = oTplDoc.ModelingSettings.AdvancedFeatureValidation
      oAsmDoc.ModelingSettings.InitialDrawingViewHeight = oTplDoc.ModelingSettings.InitialDrawingViewHeight
      oAsmDoc.ModelingSettings.InitialDrawingViewWidth = oTplDoc.ModelingSettings.InitialDrawingViewWidth
      oAsmDoc.ModelingSettings.MaintainEnhancedGraphicsDetail = oTplDoc.ModelingSettings.MaintainEnhancedGraphicsDetail
      oAsmDoc.ModelingSettings.Snap3DAngle = oTplDoc.ModelingSettings.Snap3DAngle
      oAsmDoc.ModelingSettings.Snap3DDistance = oTplDoc.ModelingSettings.Snap3DDistance
      oAsmDoc.ModelingSettings.SolidBodyNamePrefix = oTplDoc.ModelingSettings.SolidBodyNamePrefix
      oAsmDoc.ModelingSettings.SurfaceBodyNamePrefix = oTplDoc.ModelingSettings.SurfaceBodyNamePrefix
      oAsmDoc.ModelingSettings.TappedHoleDiameter = oTplDoc.ModelingSettings.TappedHoleDiameter
      oAsmDoc.ModelingSettings.UpdateLegacyHoles = oTplDoc.ModelingSettings.UpdateLegacyHoles

      DebugMessage("Set IAM UnitsOfMeasure", 0)
      oAsmDoc.UnitsOfMeasure.AngleDisplayPrecision = oTplDoc.UnitsOfMeasure.AngleDisplayPrecision
      oAsmDoc.UnitsOfMeasure.AngleUnits = oTplDoc.UnitsOfMeasure.AngleUnits
      oAsmDoc.UnitsOfMeasure.LengthDisplayPrecision = oTplDoc.UnitsOfMeasure.LengthDisplayPrecision
      oAsmDoc.UnitsOfMeasure.LengthUnits = oTplDoc.UnitsOfMeasure.LengthUnits
      oAsmDoc.UnitsOfMeasure.MassUnits = oTplDoc.UnitsOfMeasure.MassUnits
      oAsmDoc.UnitsOfMeasure.TimeUnits = oTplDoc.UnitsOfMeasure.TimeUnits

      oTplDoc.Close(True)

    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show("Das Update konnte nicht durchgeführt werden" & Err.Description, "Cnv", MessageBoxButtons.OK)
      If oTplDoc IsNot Nothing Then oTplDoc.Close(True)

    End Try

    DebugMessage("", 0)
    DebugMessage("Fertig !!!", 0)
    _oApp.StatusBarText = "IAM Resource update ist fertiggestellt !"
  End Sub

  ''' <summary>
  ''' Copies borders, title blocks and sketched symbols from the drawing template, marks local
  ''' symbols the template does not have, and aligns the active standard, units and sheet colours.
  ''' The Try covers everything after the template opens, so an error part-way stops the remaining
  ''' steps but keeps what was already copied.
  ''' </summary>
  Public Sub IdwResUpdate()

    Dim oDrawDoc As Inventor.DrawingDocument
    Dim oTplDrawDoc As Inventor.DrawingDocument = Nothing

    oDrawDoc = TryCast(_oDoc, Inventor.DrawingDocument)
    _oApp.StatusBarText = "Speedup - Drawing Resource update ...."
    Try

      If System.IO.File.Exists(_myCfg.Cnv.IDW) = True Then
        DebugMessage("Load Template ...", 0)
        oTplDrawDoc = CType(_oApp.Documents.Open(_myCfg.Cnv.IDW, False), Inventor.DrawingDocument)

      Else
        System.Windows.Forms.MessageBox.Show("Die Vorlagen Datei " & _myCfg.Cnv.IDW & " konnte nicht geöffnet werden !", "Cnv", MessageBoxButtons.OK)
        Return
      End If


      ' DeferUpdates is switched off before definitions are copied in and is not restored
      ' afterwards, so the document stays in immediate-update mode.
      If oDrawDoc.DrawingSettings.DeferUpdates = True Then
        DebugMessage("Reset Defer Updates", 0)
        oDrawDoc.DrawingSettings.DeferUpdates = False
      End If
      Dim i As Integer

      'Rahmendefinition überführen
      DebugMessage("Get BorderDefinitions ...", 0)
      ' The loop starts at 2, so the template's first border definition is never copied. For a
      ' template with three borders, only items 2 and 3 arrive. CopyTo with True replaces a
      ' definition of the same name that already exists in the target.
      For i = 2 To oTplDrawDoc.BorderDefinitions.Count
        DebugMessage(oTplDrawDoc.BorderDefinitions.Item(i).Name, 0)
        oTplDrawDoc.BorderDefinitions.Item(i).CopyTo(CType(oDrawDoc, Inventor._DrawingDocument), True)
      Next


      'Schriftfeld definition überführen
      DebugMessage("", 0)
      DebugMessage("Get TitleBlockDefinitions ...", 0)
      ' Unlike borders, every title block definition from index 1 is copied, again replacing
      ' same-named ones.
      For i = 1 To oTplDrawDoc.TitleBlockDefinitions.Count
        DebugMessage(oTplDrawDoc.TitleBlockDefinitions.Item(i).Name, 0)
        oTplDrawDoc.TitleBlockDefinitions.Item(i).CopyTo(CType(oDrawDoc, Inventor._DrawingDocument), True)
      Next

      'Symbole Überführen
      DebugMessage("", 0)
      DebugMessage("Get SketchedSymbolDefinitions ...", 0)
      For i = 1 To oTplDrawDoc.SketchedSymbolDefinitions.Count
        DebugMessage(oTplDrawDoc.SketchedSymbolDefinitions.Item(i).Name, 0)
        oTplDrawDoc.SketchedSymbolDefinitions.Item(i).CopyTo(CType(oDrawDoc, Inventor._DrawingDocument), True)
      Next


      'ExChange von Symbolen ..
      'Es kommt vor das beim update die alten symbole Überdeckt werden , deshalb Werden die Alten umbenannt
      DebugMessage("", 0)
      DebugMessage("Rename OLD Symbols ...", 0)
      ' Checks every symbol definition now in the target, including the ones just copied, against
      ' the template names, ignoring case. Example: target holds "Weld" and "Arrow" and the
      ' template holds "ARROW"; "Weld" becomes "__OLD_Weld" and "Arrow" is left alone.
      For i = 1 To oDrawDoc.SketchedSymbolDefinitions.Count
        Dim oldSymbolName As String = oDrawDoc.SketchedSymbolDefinitions.Item(i).Name
        DebugMessage(oldSymbolName, 0)
        Dim rename As Boolean = True
        Dim iFor As Integer
        For iFor = 1 To oTplDrawDoc.SketchedSymbolDefinitions.Count
          Dim newSymbolName As String = oTplDrawDoc.SketchedSymbolDefinitions.Item(iFor).Name
          If (oldSymbolName.ToUpper = newSymbolName.ToUpper) Then
            rename = False
            Exit For
          End If
        Next
        If (rename = True) Then
          ' The prefix test looks for "__OLD_" anywhere in the name, so a rerun does not stack
          ' prefixes. A name that merely contains the marker elsewhere is also left as is.
          If (oDrawDoc.SketchedSymbolDefinitions.Item(i).Name.IndexOf("__OLD_") = -1) Then
            oDrawDoc.SketchedSymbolDefinitions.Item(i).Name = "__OLD_" & oDrawDoc.SketchedSymbolDefinitions.Item(i).Name
          End If

        End If
      Next


      'Standard ändern
      DebugMessage("", 0)
      ' Compared by name only. A standard with the same name but different content is left
      ' unchanged. A failing assignment is logged in its own Try, so units and sheet colours are
      ' still copied.
      If oDrawDoc.StylesManager.ActiveStandardStyle.Name <> oTplDrawDoc.StylesManager.ActiveStandardStyle.Name Then
        Try
          oDrawDoc.StylesManager.ActiveStandardStyle = oTplDrawDoc.StylesManager.ActiveStandardStyle
          DebugMessage("Check Dokument Standard = Set To " & oDrawDoc.StylesManager.ActiveStandardStyle.Name, 0)
        Catch ex As Exception
          DebugMessage("Check Dokument Standard = Set To Error " & " - " & ex.Message, 0)

        End Try
      Else
        DebugMessage("Check Dokument Standard = OK", 0)
      End If


      'UnitsOfMeasure
      DebugMessage("", 0)
      DebugMessage("Set IDW UnitsOfMeasure", 0)
      ' Units are copied after the standard switch, so the template's values win over anything the
      ' new standard may have set.
      oDrawDoc.UnitsOfMeasure.AngleDisplayPrecision = oTplDrawDoc.UnitsOfMeasure.AngleDisplayPrecision
      oDrawDoc.UnitsOfMeasure.AngleUnits = oTplDrawDoc.UnitsOfMeasure.AngleUnits
      oDrawDoc.UnitsOfMeasure.LengthDisplayPrecision = oTplDrawDoc.UnitsOfMeasure.LengthDisplayPrecision
      oDrawDoc.UnitsOfMeasure.LengthUnits = oTplDrawDoc.UnitsOfMeasure.LengthUnits
      oDrawDoc.UnitsOfMeasure.MassUnits = oTplDrawDoc.UnitsOfMeasure.MassUnits
      oDrawDoc.UnitsOfMeasure.TimeUnits = oTplDrawDoc.UnitsOfMeasure.TimeUnits


      ' Only the four sheet colour properties are aligned; other sheet settings are left as they
      ' are.
      oDrawDoc.SheetSettings.SheetColor = oTplDrawDoc.SheetSettings.SheetColor
      oDrawDoc.SheetSettings.SheetEntityHighlightColor = oTplDrawDoc.SheetSettings.SheetEntityHighlightColor
      oDrawDoc.SheetSettings.SheetEntitySelectionColor = oTplDrawDoc.SheetSettings.SheetEntitySelectionColor
      oDrawDoc.SheetSettings.SheetOutlineColor = oTplDrawDoc.SheetSettings.SheetOutlineColor


      ' Skip-save close again; the template drawing is only read.
      oTplDrawDoc.Close(True)

    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show("Das Update konnte nicht durchgeführt werden" & Err.Description, "Cnv", MessageBoxButtons.OK)
      If oTplDrawDoc IsNot Nothing Then oTplDrawDoc.Close(True)

    End Try

    DebugMessage("", 0)
    DebugMessage("Fertig !", 0)
    _oApp.StatusBarText = "IDW Resource update ist fertiggestellt !"
  End Sub

  ''' <summary>
  ''' Each Cnv.Title entry holds the old name at index 0 and the new name at index 1. Entries run in
  ''' configuration order, so a later pair can act on a result of an earlier one: pairs A→B and then
  ''' B→C turn a sheet's A into C.
  ''' </summary>
  Public Sub ChangeTitleBlocks()
    DebugMessage("ChangeTitleBlocks ...", 0)

    For Each item In _myCfg.Cnv.Title
      ChangeTitle(item(0), item(1))
    Next

    DebugMessage("", 0)
    DebugMessage("Fertig !", 0)
  End Sub

  ''' <summary>
  ''' Same pattern as ChangeTitleBlocks, driven by Cnv.Border entries of old name and new name.
  ''' </summary>
  Public Sub ChangeBoarders()
    DebugMessage("ChangeBoarders ...", 0)

    For Each item In _myCfg.Cnv.Border
      ChangeBoarder(item(0), item(1))
    Next

    DebugMessage("", 0)
    DebugMessage("Fertig !", 0)
  End Sub

  ''' <summary>
  ''' Replaces, on every sheet, a title block whose name matches cAltes (ignoring case) with the
  ''' document's definition named exactly cNeues. If that definition is not in the document, no
  ''' sheet is touched and only a log line is written.
  ''' </summary>
  Private Sub ChangeTitle(cAltes As String, cNeues As String)

    Dim oDrawDoc As Inventor.DrawingDocument
    Dim oSheet As Inventor.Sheet

    oDrawDoc = TryCast(_oDoc, Inventor.DrawingDocument)

    Dim oTitleBlkDef As Inventor.TitleBlockDefinition = Nothing
    Dim Found As Boolean = False

    DebugMessage("", 0)
    DebugMessage("Schriftfeld in Resourcen suchen : " & cNeues, 0)

    ' The loop variable is declared outside the loop, so after Exit For it still points at the
    ' matching definition that AddTitleBlock uses below. Without a match it is not used.
    For Each oTitleBlkDef In oDrawDoc.TitleBlockDefinitions

      If (oTitleBlkDef.Name = cNeues) Then
        Found = True
        Exit For
      End If

    Next

    If (Found = True) Then
      DebugMessage("Alle Blätter druchgehen ...", 0)
      DebugMessage("suchen nach : " & cAltes, 0)
      ' The active sheet is remembered by name so it can be reactivated after all sheets were
      ' processed.
      Dim aName As String = oDrawDoc.ActiveSheet.Name

      For Each oSheet In oDrawDoc.Sheets

        DebugMessage("Blatt " & oSheet.Name, 0)
        Try
          ' Sheets without a title block are skipped, not given one.
          If Not IsNothing(oSheet.TitleBlock) Then
            If (oSheet.TitleBlock.Name.ToUpper = cAltes.ToUpper) Then
              ' Delete comes before AddTitleBlock because a sheet carries one title block. If the
              ' add throws, the sheet is left without a block, the error appears in a message box,
              ' and the loop continues with the next sheet.
              oSheet.TitleBlock.Delete()
              ' The location and prompted-string arguments are passed as Missing.Value, so their
              ' defaults apply; prompted fields of the new block are not carried over from the old
              ' one.
              oSheet.AddTitleBlock(oTitleBlkDef, Missing.Value, Missing.Value)
              DebugMessage("Schriftfeld  >" & cAltes & "<  gegen  >" & cNeues & "<  getauscht", 0)
            End If
          End If
          ' Each sheet is updated whether or not its title block changed.
          oSheet.Update()

        Catch ex As Exception
          MessageBox.Show("Error AddTitleBlock" & ex.Message & vbNewLine & ex.StackTrace)
        End Try
      Next

      ' Reactivates the sheet whose name matched the saved one. Every sheet with that name is
      ' activated in turn, and the last match ends up active.
      For Each oSheet In oDrawDoc.Sheets
        If (oSheet.Name = aName) Then
          oSheet.Activate()
        End If
      Next
      oDrawDoc.Update()
    Else
      DebugMessage(cNeues & " nicht gefunden ...", 0)
    End If
  End Sub

  ''' <summary>
  ''' Border counterpart of ChangeTitle, with the same exact match on the new name and
  ''' case-insensitive match on the old one. This version activates each sheet before changing it,
  ''' and it calls no sheet or document Update.
  ''' </summary>
  Private Sub ChangeBoarder(cAltes As String, cNeues As String)

    Dim oDrawDoc As Inventor.DrawingDocument
    Dim oSheet As Inventor.Sheet

    oDrawDoc = TryCast(_oDoc, Inventor.DrawingDocument)

    Dim oBoarderDef As Inventor.BorderDefinition = Nothing
    Dim Found As Boolean = False

    DebugMessage("", 0)
    DebugMessage("ChangeBoarder in Resourcen suchen : " & cNeues, 0)

    For Each oBoarderDef In oDrawDoc.BorderDefinitions

      If (oBoarderDef.Name = cNeues) Then
        Found = True
        Exit For
      End If

    Next

    If (Found = True) Then
      DebugMessage("Alle Blätter druchgehen ...", 0)
      DebugMessage("suchen nach : " & cAltes, 0)
      Dim aName As String = oDrawDoc.ActiveSheet.Name
      For Each oSheet In oDrawDoc.Sheets

        DebugMessage("Blatt " & oSheet.Name, 0)
        ' Each sheet is activated in turn, which is why the originally active sheet is restored
        ' below.
        oSheet.Activate()

        Try
          If Not IsNothing(oSheet.Border) Then
            If (oSheet.Border.Name.ToUpper = cAltes.ToUpper) Then
              oSheet.Border.Delete()
              ' The optional prompted strings are passed as Missing.Value, so the new border
              ' starts with defaults. As with title blocks, a failed add after the delete leaves
              ' the sheet without a border.
              oSheet.AddBorder(oBoarderDef, Missing.Value)
              DebugMessage("Schriftfeld  >" & cAltes & "<  gegen  >" & cNeues & "<  getauscht", 0)
            End If
          End If

        Catch ex As Exception
          MessageBox.Show("Error AddBorder" & ex.Message & vbNewLine & ex.StackTrace)
        End Try

      Next

      For Each oSheet In oDrawDoc.Sheets
        If (oSheet.Name = aName) Then
          oSheet.Activate()
        End If
      Next
    Else
      DebugMessage("nichts gefunden ...", 0)
    End If
  End Sub

  Public Sub IptUpdateStyles(chkIptArt As ChkIptStyle)
    Dim oPartDoc As Inventor.PartDocument
    Dim oStyles As RenderStyles
    Dim oLights As LightingStyles
    Dim oMaterials As Materials

    oPartDoc = TryCast(_oDoc, Inventor.PartDocument)


    oStyles = oPartDoc.RenderStyles
    oLights = oPartDoc.LightingStyles
    oMaterials = oPartDoc.Materials

    If chkIptArt = ChkIptStyle.ChkRenderStyle Or chkIptArt = ChkIptStyle.ChkAll Then
      CheckStyles("RenderStyle", oStyles)
    End If


    If chkIptArt = ChkIptStyle.ChkLightStyle Or chkIptArt = ChkIptStyle.ChkAll Then
      CheckStyles("LightStyle", oLights)
    End If

    If chkIptArt = ChkIptStyle.ChkMaterial Or chkIptArt = ChkIptStyle.ChkAll Then
      CheckStyles("Material", oMaterials)
    End If

  End Sub

  ''' <summary>
  ''' Same selection logic as IptUpdateStyles, applied to the assembly's render, lighting and
  ''' material collections.
  ''' </summary>
  Public Sub IamUpdateStyles(chkIamArt As ChkIamStyle)
    Dim oAsmDoc As Inventor.AssemblyDocument
    Dim oStyles As RenderStyles
    Dim oLights As LightingStyles
    Dim oMaterials As Materials

    oAsmDoc = TryCast(_oDoc, Inventor.AssemblyDocument)


    oStyles = oAsmDoc.RenderStyles
    oLights = oAsmDoc.LightingStyles
    oMaterials = oAsmDoc.Materials

    If chkIamArt = ChkIamStyle.ChkRenderStyle Or chkIamArt = ChkIamStyle.ChkAll Then
      CheckStyles("RenderStyle", oStyles)
    End If

    If chkIamArt = ChkIamStyle.ChkLightStyle Or chkIamArt = ChkIamStyle.ChkAll Then
      CheckStyles("LightStyle", oLights)
    End If

    If chkIamArt = ChkIamStyle.ChkMaterial Or chkIamArt = ChkIamStyle.ChkAll Then
      CheckStyles("Material", oMaterials)
    End If
  End Sub

  ''' <summary>
  ''' Unlike the other methods, the document is converted by plain assignment, so a non-drawing
  ''' document fails here with a cast error instead of becoming Nothing. oStyleMng and oStyles refer
  ''' to the same styles manager. The object defaults are read before any cleanup, so they reflect
  ''' what was active on entry.
  ''' </summary>
  Public Sub IdwUpdateStyles(chkIdwArt As ChkIdwStyle)
    Dim oDrawDoc As Inventor.DrawingDocument = _oDoc
    Dim oStyleMng As Inventor.DrawingStylesManager
    Dim oStyles As Inventor.DrawingStylesManager
    Dim oObjectDefaultStyle As ObjectDefaultsStyle


    oStyleMng = oDrawDoc.StylesManager
    oStyles = oDrawDoc.StylesManager
    oObjectDefaultStyle = oStyleMng.ActiveStandardStyle.ActiveObjectDefaults

    ' Standard styles are cleaned first; the ChkAll run then walks object defaults, layers, text
    ' and the per-object style kinds in the order below.
    If chkIdwArt = ChkIdwStyle.ChkStandardStyle Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("StandardStyles", oStyleMng.StandardStyles)
    End If
    If chkIdwArt = ChkIdwStyle.ChkObjectDefaults Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("ObjectDefaults..", oStyleMng.ObjectDefaultsStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkLayers Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("Layer", oStyles.Layers)
    End If

    If chkIdwArt = ChkIdwStyle.ChkTextStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("Text", oStyles.TextStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkLeaderStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("LeaderStyles", oStyles.LeaderStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkBalloonStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("Balloons", oStyles.BalloonStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkCentermarkStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("Centermarks", oStyles.CentermarkStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkDimensionStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("Dimensions", oStyles.DimensionStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkFeatureControlFrameStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("FeatureControlFrame", oStyles.FeatureControlFrameStyles)
      ' After the feature control frame styles are cleaned, the module routine receives this
      ' instance, the drawing, and the layer and style named in the object defaults captured at
      ' entry.
      mod_InvConvert_FeatureControlFrame.CheckFeatureControlFrame(Me, "FeatureControlFrame", oDrawDoc, ChkIdwStyle.ChkFeatureControlFrameStyles, oObjectDefaultStyle.FeatureControlFrameLayer, oObjectDefaultStyle.FeatureControlFrameStyle)

    End If

    If chkIdwArt = ChkIdwStyle.ChkHoleTableStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("HoleTables", oStyles.HoleTableStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkPartsListStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("PartsLists", oStyles.PartsListStyles)

    End If

    If chkIdwArt = ChkIdwStyle.ChkRevisionTableStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("RevisionTable", oStyles.RevisionTableStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkSurfaceTextureStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("SurfaceTexture", oStyles.SurfaceTextureStyles)
    End If

    If chkIdwArt = ChkIdwStyle.ChkTableStyles Or chkIdwArt = ChkIdwStyle.ChkAll Then
      CheckStyles("TableStyles", oStyles.TableStyles)
    End If
    ' The document is updated once after all selected collections are processed, not per
    ' collection.
    oDrawDoc.Update()
    _oApp.StatusBarText = "Zeichnungs Style Update fertiggestellt !"
    DebugMessage("Fertig !!!", 0)

  End Sub


  ''' <summary>
  ''' Walks any style collection late-bound; each member must expose StyleLocation, Name, InUse,
  ''' UpToDate and Delete. Styles stored only in the library are skipped. Styles held locally or in
  ''' both places are deleted when InUse is False, and styles in use are kept.
  ''' </summary>
  Private Sub CheckStyles(cText As String, oStyles As Object)
    Dim oObjStyle As Object
    DebugMessage("", 0)
    DebugMessage("Style " & cText, 0)
    DebugMessage("", 0)

    For Each oObjStyle In oStyles

      'Den Style überspringen wenn als kLibraryStyleLocation vorliegt
      If oObjStyle.StyleLocation = StyleLocationEnum.kLibraryStyleLocation Then
        Continue For
      End If

      DebugMessage("", 0)
      DebugMessage("CheckStyles : >" + oObjStyle.Name + "<", 0)
      DebugMessage("in use .....: " & oObjStyle.InUse.ToString, 0)
      Select Case oObjStyle.StyleLocation
        Case StyleLocationEnum.kBothStyleLocation
          'Sollte Nicht auftreten , weil man hier auch mal updaten koennte .

          DebugMessage("Lage .......:  Intern / Extern", 0)
          ' An out-of-date style produces a log line only; the style itself is left as it is.
          If oObjStyle.UpToDate = False Then
            DebugMessage("UpdateFromGlobal", 0)
          End If

          If oObjStyle.InUse = False Then
            DebugMessage("Delete - unbenutzt", 0)
            oObjStyle.Delete()
          End If

        Case StyleLocationEnum.kLocalStyleLocation
          DebugMessage("Lage .......: nur Intern", 0)
          If oObjStyle.InUse = False Then
            DebugMessage("Delete - unbenutzt", 0)
            oObjStyle.Delete()
          End If

        Case StyleLocationEnum.kLibraryStyleLocation
          DebugMessage("Lage .......: nur Extern", 0)
          If oObjStyle.InUse = False Then
            DebugMessage("Delete - unbenutzt", 0)
            oObjStyle.Delete()
          End If

      End Select

    Next

    DebugMessage("Fertig !", 0)
  End Sub

  ''' <summary>
  ''' Every progress line in this class passes through here to SendToInfoWnd, so changing this one
  ''' call redirects all logging.
  ''' </summary>
  Public Sub DebugMessage(cWert As String, Optional nPara As Integer = 0)

    myInvLib.myInvTools.SendToInfoWnd(cWert)

  End Sub


  ''' <summary>
  ''' Scans Cnv.ExChange rows in order. Column 0 must equal the category label from Enum2Text,
  ''' column 1 the current style name, and column 2 holds the replacement. The first matching row
  ''' wins. Example: the row {"Text", "Alt", "Neu"} makes SucheStil(Text___Sty, "Alt") return "Neu".
  ''' No match returns an empty string, which callers treat as "leave unchanged".
  ''' </summary>
  Private Function SucheStil(eType As eStyleArt, cSuche As String) As String
    Dim cStilArt As String

    cStilArt = Enum2Text(eType)
    For Each ZeilenInhalt In _myCfg.Cnv.ExChange
      If ZeilenInhalt(0) = cStilArt Then
        If ZeilenInhalt(1) = cSuche Then
          Return ZeilenInhalt(2)
        End If
      End If
    Next
    Return ""

  End Function

  ''' <summary>
  ''' Same row layout as SucheStil, but reads Cnv.ExLayer. Because column 0 is the object category,
  ''' the same layer name can map differently per kind: balloons under "Positionsnummer", layer
  ''' styles themselves under "Layer".
  ''' </summary>
  Public Function SucheLayer(eType As eStyleArt, cSuche As String) As String
    Dim cStilArt As String

    cStilArt = Enum2Text(eType)
    For Each ZeilenInhalt In _myCfg.Cnv.ExLayer
      If ZeilenInhalt(0) = cStilArt Then
        If ZeilenInhalt(1) = cSuche Then
          Return ZeilenInhalt(2)
        End If
      End If
    Next
    Return ""

  End Function

  ''' <summary>
  ''' Produces the label written in column 0 of the mapping tables, so these strings must match the
  ''' configuration exactly and stay in step with Text2Enum. Every member has a case; only an
  ''' integer outside the enum yields an empty string.
  ''' </summary>
  Public Function Enum2Text(eType As eStyleArt) As String
    Enum2Text = ""
    Select Case eType

      Case eStyleArt.Norm
        Enum2Text = "Norm"
      Case eStyleArt.ObjDefault
        Enum2Text = "Objektstandards"
      Case eStyleArt.BalloonSty
        Enum2Text = "Positionsnummer"
      Case eStyleArt.Dimens_Sty
        Enum2Text = "Bemassung Allgem."
      Case eStyleArt.Dim_Ba_Sty
        Enum2Text = "Bemassung Basis Set"
      Case eStyleArt.Dim_Ch_Sty
        Enum2Text = "Bemassung Koor. Set"
      Case eStyleArt.Dim_Or_Sty
        Enum2Text = "Bemassung Ketten Set"
      Case eStyleArt.Leader_Sty
        Enum2Text = "Führungslinie"
      Case eStyleArt.HoleTabSty
        Enum2Text = "Bohrungstabelle"
      Case eStyleArt.FeaCrFrSty
        Enum2Text = "Bezugstellen Symbol"
      Case eStyleArt.SurfaceSty
        Enum2Text = "Oberflächen Symbol"
      Case eStyleArt.PartsLtSty
        Enum2Text = "Stückliste"
      Case eStyleArt.Tabl_C_Sty
        Enum2Text = "Tabelle Benutzer"
      Case eStyleArt.Tabl_R_Sty
        Enum2Text = "Tabelle Revision"
      Case eStyleArt.Text___Sty
        Enum2Text = "Text"
      Case eStyleArt.Cent_L_Sty
        Enum2Text = "Mittellinie"
      Case eStyleArt.Cent_K_Sty
        Enum2Text = "Mittellinie Kreuz"
      Case eStyleArt.Layer__Sty
        Enum2Text = "Layer"
    End Select

  End Function

  ''' <summary>
  ''' Inverse of Enum2Text. Text that matches no case keeps the initial value, so an unknown label
  ''' such as "Rahmen" comes back as BalloonSty rather than as an error.
  ''' </summary>
  Public Function Text2Enum(cWert As String) As eStyleArt
    Text2Enum = eStyleArt.BalloonSty
    Select Case cWert

      Case "Norm"
        Return eStyleArt.Norm
      Case "Objektstandards"
        Return eStyleArt.ObjDefault
      Case "Positionsnummer"
        Return eStyleArt.BalloonSty
      Case "Bemassung Allgem."
        Return eStyleArt.Dimens_Sty
      Case "Bemassung Basis Set"
        Return eStyleArt.Dim_Ba_Sty
      Case "Bemassung Koor. Set"
        Return eStyleArt.Dim_Ch_Sty
      Case "Bemassung Ketten Set"
        Return eStyleArt.Dim_Or_Sty
      Case "Führungslinie"
        Return eStyleArt.Leader_Sty
      Case "Bohrungstabelle"
        Return eStyleArt.HoleTabSty
      Case "Bezugstellen Symbol"
        Return eStyleArt.FeaCrFrSty
      Case "Oberflächen Symbol"
        Return eStyleArt.SurfaceSty
      Case "Stückliste"
        Return eStyleArt.PartsLtSty
      Case "Tabelle Benutzer"
        Return eStyleArt.Tabl_C_Sty
      Case "Tabelle Revision"
        Return eStyleArt.Tabl_R_Sty
      Case "Text"
        Return eStyleArt.Text___Sty
      Case "Mittellinie"
        Return eStyleArt.Cent_L_Sty
      Case "Mittellinie Kreuz"
        Return eStyleArt.Cent_K_Sty
      Case "Layer"
        Return eStyleArt.Layer__Sty
    End Select
  End Function

  ''' <summary>
  ''' Category keys for the mapping tables. ExStyle logs a category with ToString, so the log shows
  ''' these member names, while the configuration uses the labels from Enum2Text.
  ''' </summary>
  Public Enum eStyleArt
    Norm = 1
    ObjDefault = 2
    BalloonSty = 3
    Dimens_Sty = 4      'Bemassungs Stil
    Dim_Ba_Sty = 5      'Bemassungs Stil
    Dim_Ch_Sty = 6      'Bemassungs Stil
    Dim_Or_Sty = 7      'Bemassungs Stil
    Leader_Sty = 8
    HoleTabSty = 9
    FeaCrFrSty = 10
    SurfaceSty = 11
    PartsLtSty = 12
    Tabl_C_Sty = 13
    Tabl_R_Sty = 14
    Text___Sty = 15
    Cent_L_Sty = 16
    Cent_K_Sty = 17
    Layer__Sty = 18
  End Enum

  ''' <summary>
  ''' Remaps the active standard first, then the active object defaults, then objects on the active
  ''' sheet, then layers. The object-defaults lookup reads from the standard chosen in the step
  ''' before, so swapping these two steps changes which name is looked up. Exceptions in the first
  ''' two steps are discarded without a log line.
  ''' </summary>
  Public Sub ExChange()

    Dim oDrawDoc As Inventor.DrawingDocument
    Dim oStyleMng As Inventor.DrawingStylesManager

    oDrawDoc = TryCast(_oDoc, Inventor.DrawingDocument)

    oStyleMng = oDrawDoc.StylesManager


    DebugMessage("Norm ...", 0)
    DebugMessage("Norm aktiv : " & oStyleMng.ActiveStandardStyle.Name, 0)

    Try
      Dim cNewStyle As String
      cNewStyle = SucheStil(eStyleArt.Norm, oStyleMng.ActiveStandardStyle.Name)
      If (cNewStyle.Length > 0) Then
        ' The StandardStyles indexer takes the mapped name; a name missing from the document
        ' throws and is swallowed by the empty Catch, leaving the old standard active.
        Dim objStyle = oStyleMng.StandardStyles(cNewStyle)
        oStyleMng.ActiveStandardStyle = CType(objStyle, Inventor.DrawingStandardStyle)
        DebugMessage("Norm neu : " & oStyleMng.ActiveStandardStyle.Name, 0)
      End If
    Catch ex As Exception
    End Try


    DebugMessage(" ", 0)
    DebugMessage("Objektstandard aktiv : " & oStyleMng.ActiveStandardStyle.ActiveObjectDefaults.Name, 0)

    Try
      Dim cNewStyle As String
      cNewStyle = SucheStil(eStyleArt.ObjDefault, oStyleMng.ActiveStandardStyle.ActiveObjectDefaults.Name)
      If (cNewStyle.Length > 0) Then
        ' The replacement object defaults are taken from the manager-wide ObjectDefaultsStyles
        ' collection, then set on the currently active standard.
        Dim objStyle As Inventor.ObjectDefaultsStyle = oStyleMng.ObjectDefaultsStyles(cNewStyle)
        oStyleMng.ActiveStandardStyle.ActiveObjectDefaults = objStyle
        DebugMessage("Objektstandard neu : " & oStyleMng.ActiveStandardStyle.ActiveObjectDefaults.Name, 0)
      End If
    Catch ex As Exception
    End Try

    ' ExStyle is called for thirteen categories. Norm, ObjDefault, Leader_Sty, Text___Sty and
    ' Layer__Sty are not passed here; the first two are handled above and layers by ExLayer.
    ExStyle(eStyleArt.BalloonSty, oDrawDoc)
    ExStyle(eStyleArt.Dimens_Sty, oDrawDoc)
    ExStyle(eStyleArt.Dim_Ba_Sty, oDrawDoc)
    ExStyle(eStyleArt.Dim_Ch_Sty, oDrawDoc)
    ExStyle(eStyleArt.Dim_Or_Sty, oDrawDoc)
    ExStyle(eStyleArt.Cent_L_Sty, oDrawDoc)
    ExStyle(eStyleArt.Cent_K_Sty, oDrawDoc)
    ExStyle(eStyleArt.HoleTabSty, oDrawDoc)
    ExStyle(eStyleArt.FeaCrFrSty, oDrawDoc)
    ExStyle(eStyleArt.SurfaceSty, oDrawDoc)
    ExStyle(eStyleArt.PartsLtSty, oDrawDoc)
    ExStyle(eStyleArt.Tabl_C_Sty, oDrawDoc)
    ExStyle(eStyleArt.Tabl_R_Sty, oDrawDoc)

    ExLayer(oDrawDoc)


    DebugMessage(" ", 0)
    DebugMessage("Fertig !", 0)

  End Sub


  ''' <summary>
  ''' Works only on the sheet active when called, so objects on other sheets keep their style and
  ''' layer. For each object of the chosen kind it looks up and applies a replacement style, then
  ''' does the same for its layer. Each of the two steps has its own Try, so one failure neither
  ''' blocks the other nor ends the loop.
  ''' </summary>
  Public Sub ExStyle(eType As eStyleArt, oDrawDoc As Inventor.DrawingDocument)
    Dim oStyleMng As Inventor.DrawingStylesManager
    Dim oSheet As Inventor.Sheet
    Dim cStyle As String = ""
    Dim cStyleArt As String
    Dim oDrawObj As Object = Nothing

    oStyleMng = oDrawDoc.StylesManager
    oSheet = oDrawDoc.ActiveSheet

    cStyleArt = eType.ToString

    DebugMessage(" ", 0)
    DebugMessage(cStyleArt & " ...", 0)
    DebugMessage(" ", 0)

    ' Picks the sheet collection that holds objects of this category. The three dimension-set
    ' kinds each read their own set collection under DrawingDimensions.
    Select Case eType

      Case eStyleArt.BalloonSty
        oDrawObj = oSheet.Balloons
      Case eStyleArt.Dimens_Sty
        oDrawObj = oSheet.DrawingDimensions
      Case eStyleArt.Dim_Ba_Sty
        oDrawObj = oSheet.DrawingDimensions.BaselineDimensionSets
      Case eStyleArt.Dim_Ch_Sty
        oDrawObj = oSheet.DrawingDimensions.ChainDimensionSets
      Case eStyleArt.Dim_Or_Sty
        oDrawObj = oSheet.DrawingDimensions.OrdinateDimensionSets
      Case eStyleArt.Leader_Sty
        oDrawObj = Nothing 'den gibt es gar nicht .. ??
      Case eStyleArt.HoleTabSty
        oDrawObj = oSheet.HoleTables
      Case eStyleArt.FeaCrFrSty
        oDrawObj = oSheet.FeatureControlFrames
      Case eStyleArt.SurfaceSty
        oDrawObj = oSheet.SurfaceTextureSymbols
      Case eStyleArt.PartsLtSty
        oDrawObj = oSheet.PartsLists
      Case eStyleArt.Tabl_C_Sty
        oDrawObj = oSheet.CustomTables
      Case eStyleArt.Tabl_R_Sty
        oDrawObj = oSheet.RevisionTables
      Case eStyleArt.Text___Sty
        oDrawObj = Nothing
      Case eStyleArt.Cent_L_Sty
        oDrawObj = oSheet.Centerlines
      Case eStyleArt.Cent_K_Sty
        oDrawObj = oSheet.Centermarks

    End Select

    ' Iteration and member access are late-bound, so any object lacking the members used below
    ' fails inside the Try blocks or, outside them, here.
    For Each oObj In oDrawObj
      Select Case eType

        Case eStyleArt.BalloonSty
          ' For balloons the log text adds the first value set's value to the style name. The
          ' lookup below still uses the style name alone.
          cStyle = oObj.BalloonValueSets.Item(1).value + " - " + oObj.style.name
        Case eStyleArt.Dimens_Sty
          cStyle = oObj.style.name
        Case eStyleArt.Dim_Ba_Sty
          cStyle = oObj.style.name
        Case eStyleArt.Dim_Ch_Sty
          cStyle = oObj.style.name
        Case eStyleArt.Dim_Or_Sty
          cStyle = oObj.style.name
        Case eStyleArt.Leader_Sty
          cStyle = oObj.style.name
        Case eStyleArt.HoleTabSty
          cStyle = oObj.style.name
        Case eStyleArt.FeaCrFrSty
          cStyle = oObj.style.name
        Case eStyleArt.SurfaceSty
          cStyle = oObj.style.name
        Case eStyleArt.PartsLtSty
          cStyle = oObj.style.name
        Case eStyleArt.Tabl_C_Sty
          cStyle = oObj.style.name
        Case eStyleArt.Tabl_R_Sty
          cStyle = oObj.style.name
        Case eStyleArt.Text___Sty
          cStyle = oObj.style.name
        Case eStyleArt.Cent_L_Sty
          cStyle = oObj.style.name
        Case eStyleArt.Cent_K_Sty
          cStyle = oObj.style.name

      End Select


      Try


        DebugMessage("suche Style : " & cStyle, 0)

        Dim cNewStyle As String
        ' The lookup key is the object's current style name, not the logged cStyle, so balloon
        ' rows in the table must hold plain style names.
        cNewStyle = SucheStil(eType, oObj.style.name)
        If (cNewStyle.Length > 0) Then

          Dim objStyle As Object = Nothing
          ' The new style is resolved by name in the matching manager collection. All four
          ' dimension kinds use DimensionStyles, and both centre line and centre mark use
          ' CentermarkStyles. A name missing from the collection throws and is reported through
          ' Checkerror.
          Select Case eType

            Case eStyleArt.BalloonSty
              objStyle = oStyleMng.BalloonStyles(cNewStyle)
            Case eStyleArt.Dimens_Sty
              objStyle = oStyleMng.DimensionStyles(cNewStyle)
            Case eStyleArt.Dim_Ba_Sty
              objStyle = oStyleMng.DimensionStyles(cNewStyle)
            Case eStyleArt.Dim_Ch_Sty
              objStyle = oStyleMng.DimensionStyles(cNewStyle)
            Case eStyleArt.Dim_Or_Sty
              objStyle = oStyleMng.DimensionStyles(cNewStyle)
            Case eStyleArt.Leader_Sty
              objStyle = oStyleMng.LeaderStyles(cNewStyle)
            Case eStyleArt.HoleTabSty
              objStyle = oStyleMng.HoleTableStyles(cNewStyle)
            Case eStyleArt.FeaCrFrSty
              objStyle = oStyleMng.FeatureControlFrameStyles(cNewStyle)
            Case eStyleArt.SurfaceSty
              objStyle = oStyleMng.SurfaceTextureStyles(cNewStyle)
            Case eStyleArt.PartsLtSty
              objStyle = oStyleMng.PartsListStyles(cNewStyle)
            Case eStyleArt.Tabl_C_Sty
              objStyle = oStyleMng.TableStyles(cNewStyle)
            Case eStyleArt.Tabl_R_Sty
              objStyle = oStyleMng.RevisionTableStyles(cNewStyle)
            Case eStyleArt.Text___Sty
              objStyle = oStyleMng.TextStyles(cNewStyle)
            Case eStyleArt.Cent_L_Sty
              objStyle = oStyleMng.CentermarkStyles(cNewStyle)
            Case eStyleArt.Cent_K_Sty
              objStyle = oStyleMng.CentermarkStyles(cNewStyle)

          End Select


          DebugMessage("            > " & cNewStyle, 0)

          Dim argList(0) As Object
          argList(0) = objStyle
          ' Style is set by name through reflection because oObj has a different COM type per
          ' category. For a COM object, InvokeMember with SetProperty dispatches the call through
          ' IDispatch.
          oObj.GetType().InvokeMember("Style", BindingFlags.SetProperty, _
                                      Nothing, oObj, argList, Nothing, Nothing, Nothing)
        End If

      Catch ex As Exception
        Checkerror(ex, 0)
      End Try

      'Layer
      Try

        DebugMessage("suche Layer : " + oObj.Layer.name, 0)
        Dim cNewLayer As String
        cNewLayer = SucheLayer(eType, oObj.Layer.Name)
        If (cNewLayer.Length > 0) Then

          ' A mapped layer name that does not exist in the styles manager throws here, and the
          ' object keeps its layer.
          Dim oNewLayer As Inventor.Layer = oStyleMng.Layers(cNewLayer)

          DebugMessage("            > " & cNewLayer, 0)

          ' Unlike the style, the layer is set through typed casts, one case per category. A cast
          ' that does not fit throws and is reported by the surrounding Catch.
          Select Case eType

            Case eStyleArt.BalloonSty
              Dim myObj As Inventor.Balloon
              myObj = CType(oObj, Balloon)
              myObj.Layer = oNewLayer

            Case eStyleArt.Dimens_Sty
              Dim myObj As Inventor.DrawingDimension
              myObj = CType(oObj, DrawingDimension)
              myObj.Layer = oNewLayer


            Case eStyleArt.Dim_Ba_Sty
              Dim myObj As Inventor.BaselineDimensionSet
              myObj = CType(oObj, BaselineDimensionSet)
              myObj.Layer = oNewLayer

            Case eStyleArt.Dim_Or_Sty
              Dim myObj As Inventor.OrdinateDimensionSet
              myObj = CType(oObj, OrdinateDimensionSet)
              myObj.Layer = oNewLayer

            Case eStyleArt.Dim_Ch_Sty
              Dim myObj As Inventor.ChainDimensionSet
              myObj = CType(oObj, ChainDimensionSet)
              myObj.Layer = oNewLayer


            Case eStyleArt.Leader_Sty
              'den gibt es nicht
            Case eStyleArt.HoleTabSty
              Dim myObj As Inventor.HoleTable
              myObj = CType(oObj, Inventor.HoleTable)
              myObj.Layer = oNewLayer

            Case eStyleArt.FeaCrFrSty
              Dim myObj As Inventor.FeatureControlFrame
              myObj = CType(oObj, FeatureControlFrame)
              myObj.Layer = oNewLayer

            Case eStyleArt.SurfaceSty
              Dim myObj As Inventor.SurfaceTextureSymbol
              myObj = CType(oObj, SurfaceTextureSymbol)
              myObj.Layer = oNewLayer

            Case eStyleArt.PartsLtSty
              Dim myObj As Inventor.PartsList
              myObj = CType(oObj, PartsList)
              myObj.Layer = oNewLayer

            Case eStyleArt.Tabl_C_Sty
              Dim myObj As Inventor.CustomTable
              myObj = CType(oObj, CustomTable)
              myObj.Layer = oNewLayer

            Case eStyleArt.Tabl_R_Sty
              Dim myObj As Inventor.RevisionTable
              myObj = CType(oObj, RevisionTable)
              myObj.Layer = oNewLayer

            Case eStyleArt.Text___Sty

            Case eStyleArt.Cent_L_Sty
              Dim myObj As Inventor.Centerline
              myObj = CType(oObj, Centerline)
              myObj.Layer = oNewLayer

            Case eStyleArt.Cent_K_Sty
              Dim myObj As Inventor.Centermark
              myObj = CType(oObj, Centermark)
              myObj.Layer = oNewLayer

          End Select
        End If
      Catch ex As Exception
        Checkerror(ex, 0)
      End Try
      DebugMessage(" ", 0)

    Next

  End Sub

  ''' <summary>
  ''' Walks every layer style in the drawing and looks up its name under the "Layer" category of
  ''' Cnv.ExLayer. A mapped name is resolved in the same Layers collection and logged. Errors from a
  ''' missing target layer are reported per layer and the loop continues.
  ''' </summary>
  Public Sub ExLayer(oDrawDoc As Inventor.DrawingDocument)
    Dim oStyleMng As Inventor.DrawingStylesManager


    oStyleMng = oDrawDoc.StylesManager

    DebugMessage(" ", 0)
    DebugMessage("Layer ...", 0)
    DebugMessage(" ", 0)

    For Each oLayer As Inventor.Layer In oStyleMng.Layers


      Try

        DebugMessage("suche Layer : " & oLayer.Name, 0)
        Dim cNewLayer As String
        cNewLayer = SucheLayer(eStyleArt.Layer__Sty, oLayer.Name)
        If (cNewLayer.Length > 0) Then

          Dim oNewLayer As Inventor.Layer = oStyleMng.Layers(cNewLayer)

          DebugMessage("            > " & cNewLayer, 0)

          oLayer = oNewLayer

        End If

      Catch ex As Exception
        Checkerror(ex, 0)
      End Try
      DebugMessage(" ", 0)

    Next
  End Sub

End Class
End Namespace
