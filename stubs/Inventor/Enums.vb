' Stand-in for the Autodesk Inventor API (namespace Inventor): the enums that the add-in and the setup
' program use. The three PropertiesFor...Enum carry the real PropIds of the Inventor API reference (the
' configuration names them and InvPropsCls uses the values as PropIds); every other value is only
' compared with values that the stand-in itself produces. Documents store enum values by name.
Namespace Inventor

    Public Enum BackgroundTypeEnum
        kOneColorBackgroundType = 79873
        kGradientBackgroundType = 79874
        kImageBackgroundType = 79875
    End Enum

    Public Enum BOMStructureEnum
        kDefaultBOMStructure = 51969
        kNormalBOMStructure = 51970
        kPhantomBOMStructure = 51971
        kReferenceBOMStructure = 51972
        kPurchasedBOMStructure = 51973
        kInseparableBOMStructure = 51974
        kVariesBOMStructure = 51975
    End Enum

    Public Enum ButtonDisplayEnum
        kAlwaysDisplayText = 19969
        kNoTextWithIcon = 19970
        kDisplayTextInLearningMode = 19971
    End Enum

    ''' <summary>
    ''' Ids of the built-in commands. Commands without an id of their own report kDefaultCommand in
    ''' OnStartCommand/OnStopCommand (see ControlDefinition.Execute).
    ''' </summary>
    Public Enum CommandIDEnum
        kDefaultCommand = 1
        kCreateDrawingViewCommand = 2
    End Enum

    <Flags>
    Public Enum CommandTypesEnum
        kShapeEditCmdType = 1
        kQueryOnlyCmdType = 2
        kFilePropertyEditCmdType = 4
        kUpdateWithReferencesCmdType = 8
        kNonShapeEditCmdType = 16
        kEditMaskCmdType = 32
        kReferencesChangeCmdType = 64
        kSchemaChangeCmdType = 128
        kFileOperationsCmdType = 256
    End Enum

    Public Enum ControlTypeEnum
        kButtonControl = 33025
        kPopupControl = 33028
        kSeparatorControl = 33030
    End Enum

    Public Enum DockingStateEnum
        kFloat = 16385
        kDockTop = 16386
        kDockBottom = 16387
        kDockLeft = 16388
        kDockRight = 16389
        kDockLastKnown = 16390
    End Enum

    ''' <summary>
    ''' Inventor's DocumentTypeEnum has more document kinds than these five, such as foreign-model
    ''' and no-document values. This stub leaves them out, so only these kinds can ever be reported
    ''' here.
    ''' </summary>
    Public Enum DocumentTypeEnum
        kUnknownDocumentObject = 12289
        kPartDocumentObject = 12290
        kAssemblyDocumentObject = 12291
        kDrawingDocumentObject = 12292
        kPresentationDocumentObject = 12293
    End Enum

    Public Enum DragStateEnum
        kDragStarted = 1
        kDragInProgress = 2
        kDragCompleted = 3
    End Enum

    Public Enum DrawingSheetSizeEnum
        kCustomDrawingSheetSize = 9985
        kADrawingSheetSize = 9986
        kBDrawingSheetSize = 9987
        kCDrawingSheetSize = 9988
        kDDrawingSheetSize = 9989
        kEDrawingSheetSize = 9990
        kA0DrawingSheetSize = 9992
        kA1DrawingSheetSize = 9993
        kA2DrawingSheetSize = 9994
        kA3DrawingSheetSize = 9995
        kA4DrawingSheetSize = 9996
    End Enum

    Public Enum EventTimingEnum
        kBefore = 12033
        kAfter = 12034
        kAbort = 12035
    End Enum

    Public Enum ExitTypeEnum
        kExitToPrevious = 30721
        kExitToTop = 30722
    End Enum

    Public Enum HandlingCodeEnum
        kEventNotHandled = 12033
        kEventHandled = 12034
        kEventCanceled = 12035
    End Enum

    Public Enum HeadingPlacementEnum
        kHeadingAtTop = 31233
        kHeadingAtBottom = 31234
        kNoHeading = 31235
    End Enum

    Public Enum HorizontalTextAlignmentEnum
        kAlignTextLeft = 19988
        kAlignTextCenter = 19989
        kAlignTextRight = 19990
    End Enum

    Public Enum InspectionDimensionShapeEnum
        kNoInspectionBorder = 117473025
        kRoundedEndsInspectionBorder = 117473026
        kAngledEndsInspectionBorder = 117473027
    End Enum

    Public Enum IOMechanismEnum
        kUnspecifiedIOMechanism = 13057
        kFileBrowseIOMechanism = 13059
    End Enum

    Public Enum LevelOfDetailEnum
        kMasterLevelOfDetail = 58369
        kAllComponentsSuppressedLevelOfDetail = 58370
        kAllPartsSuppressedLevelOfDetail = 58371
        kAllContentSuppressedLevelOfDetail = 58372
        kCustomLevelOfDetail = 58373
        kTransientLevelOfDetail = 58374
        kLastActiveLevelOfDetail = 58375
        kSandboxLevelOfDetail = 58376
        kSubstituteLevelOfDetail = 58377
    End Enum

    ''' <summary>
    ''' Inventor's ObjectTypeEnum has a member for nearly every API object type. This stub keeps
    ''' only the types its own objects report, so a check against any other type is always false
    ''' here.
    ''' </summary>
    Public Enum ObjectTypeEnum
        kPartDocumentObject = 12290
        kAssemblyDocumentObject = 12291
        kDrawingDocumentObject = 12292
        kPresentationDocumentObject = 12293
        kPropertySetObject = 50343936
        kPropertyObject = 50344192
        kComponentOccurrenceObject = 67113776
        kComponentOccurrenceProxyObject = 67113888
        kPartComponentDefinitionObject = 83886080
        kAssemblyComponentDefinitionObject = 100675072
        kDrawingSketchObject = 117474816
        kSheetMetalComponentDefinitionObject = 150995200
    End Enum

    Public Enum PageOrientationTypeEnum
        kDefaultPageOrientation = 10241
        kLandscapePageOrientation = 10242
        kPortraitPageOrientation = 10243
    End Enum

    Public Enum PartsListFileFormatEnum
        kMicrosoftAccess = 46337
        kMicrosoftExcel = 46338
        kdBASEIV = 46339
        kdBASEIII = 46340
        kTextFileTabDelimited = 46341
        kTextFileCommaDelimited = 46342
        kUnicodeTextFileTabDelimited = 46343
        kUnicodeTextFileCommaDelimited = 46344
    End Enum

#Region "Property ids (values of the Inventor API reference)"

    ''' <summary>Property ids of the set "Inventor Summary Information".</summary>
    Public Enum PropertiesForSummaryInformationEnum
        kTitleSummaryInformation = 2
        kSubjectSummaryInformation = 3
        kAuthorSummaryInformation = 4
        kKeywordsSummaryInformation = 5
        kCommentsSummaryInformation = 6
        kLastSavedBySummaryInformation = 8
        kRevisionSummaryInformation = 9
        kThumbnailSummaryInformation = 17
    End Enum

    ''' <summary>Property ids of the set "Inventor Document Summary Information".</summary>
    Public Enum PropertiesForDocSummaryInformationEnum
        kCategoryDocSummaryInformation = 2
        kManagerDocSummaryInformation = 14
        kCompanyDocSummaryInformation = 15
    End Enum

    ''' <summary>Property ids of the set "Design Tracking Properties".</summary>
    Public Enum PropertiesForDesignTrackingPropertiesEnum
        kCreationDateDesignTrackingProperties = 4
        kPartNumberDesignTrackingProperties = 5
        kProjectDesignTrackingProperties = 7
        kCostCenterDesignTrackingProperties = 9
        kCheckedByDesignTrackingProperties = 10
        kDateCheckedDesignTrackingProperties = 11
        kEngrApprovedByDesignTrackingProperties = 12
        kDateEngrApprovedDesignTrackingProperties = 13
        kUserStatusDesignTrackingProperties = 17
        kMaterialDesignTrackingProperties = 20
        kPartPropRevIdDesignTrackingProperties = 21
        kCatalogWebLinkDesignTrackingProperties = 23
        kPartIconDesignTrackingProperties = 28
        kDescriptionDesignTrackingProperties = 29
        kVendorDesignTrackingProperties = 30
        kDocSubTypeDesignTrackingProperties = 31
        kDocSubTypeNameDesignTrackingProperties = 32
        kProxyRefreshDateDesignTrackingProperties = 33
        kMfgApprovedByDesignTrackingProperties = 34
        kDateMfgApprovedDesignTrackingProperties = 35
        kCostDesignTrackingProperties = 36
        kStandardDesignTrackingProperties = 37
        kDesignStatusDesignTrackingProperties = 40
        kDesignerDesignTrackingProperties = 41
        kEngineerDesignTrackingProperties = 42
        kAuthorityDesignTrackingProperties = 43
        kParameterizedTemplateDesignTrackingProperties = 44
        kTemplateRowDesignTrackingProperties = 45
        kExternalPropRevIdDesignTrackingProperties = 46
        kStandardRevisionDesignTrackingProperties = 47
        kManufacturerDesignTrackingProperties = 48
        kStandardsOrganizationDesignTrackingProperties = 49
        kLanguageDesignTrackingProperties = 50
        kDrawingDeferUpdateDesignTrackingProperties = 51
        kSizeDesignationDesignTrackingProperties = 52
        kStockNumberDesignTrackingProperties = 55
        kCategoriesDesignTrackingProperties = 56
        kWeldMaterialDesignTrackingProperties = 57
        kMassDesignTrackingProperties = 58
        kSurfaceAreaDesignTrackingProperties = 59
        kVolumeDesignTrackingProperties = 60
        kDensityDesignTrackingProperties = 61
        kValidMassPropsDesignTrackingProperties = 62
        kFlatPatternExtentsWidthDesignTrackingProperties = 63
        kFlatPatternExtentsLengthDesignTrackingProperties = 64
        kFlatPatternExtentsAreaDesignTrackingProperties = 65
        kSheetMetalRuleDesignTrackingProperties = 66
        kLastUpdatedWithDesignTrackingProperties = 67
        kSheetMetalWidthDesignTrackingProperties = 68
        kSheetMetalLengthDesignTrackingProperties = 69
        kSheetMetalAreaDesignTrackingProperties = 70
        kMaterialIdentifierDesignTrackingProperties = 71
        kAppearanceDesignTrackingProperties = 72
        kFlatPatternDeferUpdateDesignTrackingProperties = 73
    End Enum

#End Region

    Public Enum PropertyTypeEnum
        kFileProperty = 45569
        kCustomProperty = 45570
        kItemPartsListProperty = 45571
        kQuantityPartsListProperty = 45572
    End Enum

    Public Enum ReferenceStatusEnum
        kUnknownReference = 12545
        kUpToDateReference = 12546
        kOutOfDateReference = 12547
        kMissingReference = 12548
        kReplacedReference = 12549
    End Enum

    Public Enum SelectionDeviceEnum
        kGraphicsWindowSelection = 17921
        kBrowserSelection = 17922
    End Enum

    Public Enum SelectionFilterEnum
        kAllEntitiesFilter = 15873
        kAssemblyOccurrenceFilter = 15874
        kAssemblyLeafOccurrenceFilter = 15875
    End Enum

    <Flags>
    Public Enum ShiftStateEnum
        kNoShiftState = 0
        kShiftDown = 1
        kCtrlDown = 2
        kAltDown = 4
    End Enum

    Public Enum StyleLocationEnum
        kLocalStyleLocation = 51201
        kLibraryStyleLocation = 51202
        kBothStyleLocation = 51203
    End Enum

    Public Enum SurfaceTextureTypeEnum
        kBasicSurfaceType = 99329
        kMaterialRemovalRequiredSurfaceType = 99330
        kMaterialRemovalProhibitedSurfaceType = 99331
    End Enum

    Public Enum ToleranceTypeEnum
        kDefaultTolerance = 31489
        kSymmetricTolerance = 31490
        kDeviationTolerance = 31491
        kLimitsStackedTolerance = 31492
        kLimitsLinearTolerance = 31493
        kMaxTolerance = 31494
        kMinTolerance = 31495
        kBasicTolerance = 31496
        kReferenceTolerance = 31497
        kLimitsFitsStackedTolerance = 31498
        kLimitsFitsLinearTolerance = 31499
        kLimitsFitsShowSizeTolerance = 31500
        kLimitsFitsShowTolerance = 31501
    End Enum

    ''' <summary>
    ''' Inventor's UnitsTypeEnum lists many more units, such as other length, angle, mass and time
    ''' units. This stub offers only these members, so a unit not named here cannot be passed or
    ''' compared.
    ''' </summary>
    Public Enum UnitsTypeEnum
        kRadianAngleUnits = 10241
        kDegreeAngleUnits = 10242
        kCentimeterLengthUnits = 11268
        kMillimeterLengthUnits = 11269
        kMeterLengthUnits = 11270
        kInchLengthUnits = 11272
        kFootLengthUnits = 11273
        kKilogramMassUnits = 11283
        kGramMassUnits = 11284
        kLbMassMassUnits = 11286
        kSecondTimeUnits = 11290
        kMinuteTimeUnits = 11291
        kHourTimeUnits = 11292
        kDefaultDisplayLengthUnits = 11315
        kDefaultDisplayAngleUnits = 11316
        kDefaultDisplayMassUnits = 11317
        kDefaultDisplayTimeUnits = 11318
        kUnitlessUnits = 11522
    End Enum

End Namespace
