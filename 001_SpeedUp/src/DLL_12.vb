Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class DLL_12
	''' <summary>
	''' Holds the handle of the native PDF library module together with one delegate field per entry
	''' point. The handle is IntPtr.Zero until a load succeeds, and LoadLibrary also returns
	''' IntPtr.Zero on failure, so zero means there is no usable module either way. The field is
	''' public and writable. Nothing here stops other code from overwriting it before FreeLibrary is
	''' called, which would leave the loaded module without its matching release.
	''' </summary>
	Public dllHandle As IntPtr
	''' <summary>
	''' Private, so only code inside DLL_12, across all of its partial declarations, can reach it.
	''' It is declared without New, so it holds Nothing until some code creates the list, and
	''' calling Add or Count before then throws NullReferenceException. Like dllHandle and the
	''' delegate fields, it belongs to each instance, while LoadLibrary, FreeLibrary and
	''' GetProcAddress are Shared. Two DLL_12 objects therefore keep separate lists and handles, and
	''' each load they perform adds its own reference to the module.
	''' </summary>
	Private shutDownList As List(Of Integer)

	''' <summary>
	''' Binds the wide-character export explicitly, so dllName goes across as UTF-16 and paths
	''' outside the current ANSI code page still resolve. A bare file name is resolved through the
	''' Windows DLL search order, so which copy is loaded depends on the process's directories
	''' unless a full path is given. Each successful call raises the module's reference count, and
	''' the module unloads only after the same number of FreeLibrary calls.
	''' Marshal.GetLastWin32Error explains a zero result only if it is read before any other interop
	''' call.
	''' </summary>
	<System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="LoadLibraryW", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)>
	Public Shared Function LoadLibrary(dllName As String) As IntPtr
	End Function

	''' <summary>
	''' Returns nonzero on success and zero on failure, so test the result against zero rather than
	''' treat it as a Boolean. When the reference count reaches zero the module is unmapped. Any
	''' delegate built from a function pointer inside it then points at invalid memory, so it must
	''' not be invoked after that. Calling this twice for one load releases a reference that belongs
	''' to another LoadLibrary caller in the process.
	''' </summary>
	<System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="FreeLibrary", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)>
	Public Shared Function FreeLibrary(hModule As IntPtr) As Integer
	End Function

	''' <summary>
	''' Uses CharSet.Ansi because kernel32 exports GetProcAddress only in an ANSI form. With Unicode
	''' the runtime would look for a wide variant that does not exist and throw
	''' EntryPointNotFoundException. The lookup matches the export name exactly and
	''' case-sensitively. A missing name yields IntPtr.Zero rather than an exception, so check the
	''' result before turning it into a delegate.
	''' </summary>
	<System.Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
	Public Shared Function GetProcAddress(hModule As IntPtr, procname As String) As IntPtr
	End Function


	''' <summary>
	''' Every delegate field below starts as Nothing. Invoking one that was never assigned throws
	''' NullReferenceException at the call site, not when the library is loaded. None of them is
	''' ReadOnly, so any code holding this object can replace an entry point after it has been set.
	''' </summary>
	Public DebenuPDFLibraryAddArcToPath As DelegateIIDDD

	''' <summary>
	''' The fields listed at DASetRenderArea are not the only ones typed DelegateIIDDDD.
	''' SetFillColorCMYK, SetLineColorCMYK, SetTextColorCMYK, SetTextHighlightColorCMYK and
	''' SetTextUnderlineColorCMYK are too. A colour setter, a path call and a drawing call can
	''' therefore hold each other's delegates and still pass type checks.
	''' </summary>
	Public DebenuPDFLibraryAddBoxToPath As DelegateIIDDDD

	''' <summary>
	''' The class is Friend, so these Public fields are visible only inside the declaring assembly.
	''' Option Strict Off governs every call written in this file. An argument that does not match a
	''' delegate parameter's type is converted implicitly at run time instead of being rejected. For
	''' example, if a parameter is Integer, passing 2.5 gives 2 and 3.5 gives 4, because VB rounds
	''' half to even.
	''' </summary>
	Public DebenuPDFLibraryAddCJKFont As DelegateIII

	''' <summary>
	''' DrawImageMatrix and SetImageMask are also DelegateIIDDDDDD. A path curve, a matrix image
	''' placement and an image mask can therefore hold one another's delegates without any type
	''' error.
	''' </summary>
	Public DebenuPDFLibraryAddCurveToPath As DelegateIIDDDDDD

	''' <summary>
	''' DelegateIIWW is also the type of AddGlobalJavaScript, AddToFileList, AnalyseFile,
	''' DAOpenFile, DocJavaScriptAction, LoadFromFile, MergeFileList, NewSignProcessFromFile,
	''' SetCustomInformation and several more. If one of these is assigned another's function
	''' pointer, the compiler cannot catch it.
	''' </summary>
	Public DebenuPDFLibraryAddEmbeddedFile As DelegateIIWW

	''' <summary>
	''' DelegateIIWI is also the type of AddImageFromFile, AddOpenTypeFontFromFile, AddTrueTypeFont,
	''' NewFormField, NewNamedDestination, NewTilingPatternFromCapturedPage, the four SetHTML font
	''' setters, SetKerning, SetXFAFormFieldAccess and SetXFAFormFieldBorderPresence.
	''' </summary>
	Public DebenuPDFLibraryAddFileAttachment As DelegateIIWI

	''' <summary>
	''' DelegateIIIWW is shared with DASetInformation, FormFieldJavaScriptAction,
	''' FormFieldWebLinkAction, SetFormFieldRichTextString, SetFormFieldSubmitAction and
	''' SetSignProcessPFXFromFile. RemoveFormFieldChoiceSub is DelegateIIIW and
	''' SetFormFieldChoiceSub is DelegateIIIIWW, so the add, set and remove entry points for choice
	''' subs cannot be swapped.
	''' </summary>
	Public DebenuPDFLibraryAddFormFieldChoiceSub As DelegateIIIWW

	''' <summary>
	''' More than a dozen fields share DelegateIIIW, among them CopyPageRanges, DASaveAsFile,
	''' EndSignProcessToFile, SetFormFieldValue, SetFormFieldTitle, SetOutlineTitle and
	''' SetSignProcessField. The field name alone decides which of them runs.
	''' </summary>
	Public DebenuPDFLibraryAddFormFieldSub As DelegateIIIW

	''' <summary>
	''' AddCJKFont, AddFormFont and AddStandardFont all share DelegateIII with dozens of other
	''' fields, so only the field name decides which export is called.
	''' </summary>
	Public DebenuPDFLibraryAddFormFont As DelegateIII

	''' <summary>
	''' DrawBarcode is also DelegateIIDDDDWII. AddFreeTextAnnotationEx adds one more letter to its
	''' type, so the Ex and plain forms cannot hold each other's delegates.
	''' </summary>
	Public DebenuPDFLibraryAddFreeTextAnnotation As DelegateIIDDDDWII

	Public DebenuPDFLibraryAddFreeTextAnnotationEx As DelegateIIDDDDWIII

	Public DebenuPDFLibraryAddGlobalJavaScript As DelegateIIWW

	Public DebenuPDFLibraryAddImageFromFile As DelegateIIWI

	''' <summary>
	''' PrintDocument shares DelegateIIWIII with this field.
	''' </summary>
	Public DebenuPDFLibraryAddImageFromFileOffset As DelegateIIWIII

	''' <summary>
	''' AddOpenTypeFontFromString and SetXFAFromString are also DelegateIIBI.
	''' AddTrueTypeFontFromString is DelegateIIB, a different type.
	''' </summary>
	Public DebenuPDFLibraryAddImageFromString As DelegateIIBI

	''' <summary>
	''' This is one of dozens of fields typed DelegateIIW. DeletePageLGIDict is DelegateIII, so
	''' adding and deleting a page LGI dictionary go through different types.
	''' </summary>
	Public DebenuPDFLibraryAddLGIDictToPage As DelegateIIW

	Public DebenuPDFLibraryAddLineToPath As DelegateIIDD

	''' <summary>
	''' No other field here is typed DelegateIIDDDDII. A delegate of any other type cannot be stored
	''' in this field. The compiler rejects it, or, when the value arrives typed as Delegate or
	''' Object under Option Strict Off, the assignment throws InvalidCastException at run time.
	''' </summary>
	Public DebenuPDFLibraryAddLinkToDestination As DelegateIIDDDDII

	''' <summary>
	''' No other field is DelegateIIDDDDIWWII, so the types keep this entry point apart from every
	''' other link field.
	''' </summary>
	Public DebenuPDFLibraryAddLinkToEmbeddedFile As DelegateIIDDDDIWWII

	''' <summary>
	''' AddLinkToFile and AddRelativeLinkToFile have the identical type DelegateIIDDDDWIDII. If
	''' their assignments were swapped, the code would still compile and run without error.
	''' </summary>
	Public DebenuPDFLibraryAddLinkToFile As DelegateIIDDDDWIDII

	''' <summary>
	''' AddLinkToFileDest and AddRelativeLinkToFileDest are both DelegateIIDDDDWWDII, so the
	''' compiler cannot tell them apart.
	''' </summary>
	Public DebenuPDFLibraryAddLinkToFileDest As DelegateIIDDDDWWDII

	''' <summary>
	''' AddLinkToFileEx and AddRelativeLinkToFileEx are both DelegateIIDDDDWIIIIIDDDD, so the
	''' compiler cannot tell them apart.
	''' </summary>
	Public DebenuPDFLibraryAddLinkToFileEx As DelegateIIDDDDWIIIIIDDDD

	Public DebenuPDFLibraryAddLinkToJavaScript As DelegateIIDDDDWI

	''' <summary>
	''' DelegateIIDDDDWI is shared by AddLinkToLocalFile, AddRelativeLinkToLocalFile,
	''' AddLinkToJavaScript, AddLinkToWeb, AddSVGAnnotationFromFile, AddU3DAnnotationFromFile,
	''' DrawTextArc, DrawTextBox and FitTextBox. A wrong pointer in any of them goes unnoticed until
	''' it runs.
	''' </summary>
	Public DebenuPDFLibraryAddLinkToLocalFile As DelegateIIDDDDWI

	''' <summary>
	''' AddLinkToPage is the only DelegateIIDDDDIDI field, so it cannot take another link export's
	''' delegate of a different type.
	''' </summary>
	Public DebenuPDFLibraryAddLinkToPage As DelegateIIDDDDIDI

	Public DebenuPDFLibraryAddLinkToWeb As DelegateIIDDDDWI

	''' <summary>
	''' When a call passes many positional arguments and two neighbours share a parameter type,
	''' swapping those two arguments still compiles and only the library sees the error.
	''' </summary>
	Public DebenuPDFLibraryAddNoteAnnotation As DelegateIIDDIDDDDWWDDDI

	Public DebenuPDFLibraryAddOpenTypeFontFromFile As DelegateIIWI

	Public DebenuPDFLibraryAddOpenTypeFontFromString As DelegateIIBI

	''' <summary>
	''' DelegateIIIIIW is shared by AddPageLabels, SetTableCellContent, DASaveImageDataToFile and
	''' SaveImageListItemDataToFile.
	''' </summary>
	Public DebenuPDFLibraryAddPageLabels As DelegateIIIIIW

	Public DebenuPDFLibraryAddPageMatrix As DelegateIIDDDD

	Public DebenuPDFLibraryAddRelativeLinkToFile As DelegateIIDDDDWIDII

	Public DebenuPDFLibraryAddRelativeLinkToFileDest As DelegateIIDDDDWWDII

	Public DebenuPDFLibraryAddRelativeLinkToFileEx As DelegateIIDDDDWIIIIIDDDD

	Public DebenuPDFLibraryAddRelativeLinkToLocalFile As DelegateIIDDDDWI

	Public DebenuPDFLibraryAddSVGAnnotationFromFile As DelegateIIDDDDWI

	''' <summary>
	''' The other annotation-from-file fields are DelegateIIDDDDWI. AddSWFAnnotationFromFile alone
	''' is DelegateIIDDDDWWI, so it cannot hold their delegates.
	''' </summary>
	Public DebenuPDFLibraryAddSWFAnnotationFromFile As DelegateIIDDDDWWI

	''' <summary>
	''' AddSeparationColor is the only DelegateIIWDDDDI field.
	''' </summary>
	Public DebenuPDFLibraryAddSeparationColor As DelegateIIWDDDDI

	''' <summary>
	''' AddStampAnnotation and AddStampAnnotationFromImageID share DelegateIIDDDDIWWDDDI.
	''' AddStampAnnotationFromImage has a different type, so it cannot be swapped with either
	''' without a compile error.
	''' </summary>
	Public DebenuPDFLibraryAddStampAnnotation As DelegateIIDDDDIWWDDDI

	Public DebenuPDFLibraryAddStampAnnotationFromImage As DelegateIIDDDDWWWDDDI

	Public DebenuPDFLibraryAddStampAnnotationFromImageID As DelegateIIDDDDIWWDDDI

	Public DebenuPDFLibraryAddStandardFont As DelegateIII

	''' <summary>
	''' AddSubsettedFont is the only DelegateIIWIW field, while AddTrueTypeSubsettedFont has its own
	''' type, so the two subsetting calls cannot be swapped.
	''' </summary>
	Public DebenuPDFLibraryAddSubsettedFont As DelegateIIWIW

	''' <summary>
	''' AddTextMarkupAnnotation, DrawCapturedPage, SetPageBox and the three SetFormField...ColorCMYK
	''' fields are also DelegateIIIDDDD, on top of the fields named at SetAnnotRect.
	''' </summary>
	Public DebenuPDFLibraryAddTextMarkupAnnotation As DelegateIIIDDDD

	''' <summary>
	''' AddToBuffer is the only DelegateIIBBI field. Each of the three buffer operations therefore
	''' has a type no other buffer field shares.
	''' </summary>
	Public DebenuPDFLibraryAddToBuffer As DelegateIIBBI

	Public DebenuPDFLibraryAddToFileList As DelegateIIWW

	Public DebenuPDFLibraryAddTrueTypeFont As DelegateIIWI

	Public DebenuPDFLibraryAddTrueTypeFontFromFile As DelegateIIW

	Public DebenuPDFLibraryAddTrueTypeFontFromString As DelegateIIB

	''' <summary>
	''' PrintPages and RetrieveCustomDataToFile are also DelegateIIWWI. UpdateTrueTypeSubsettedFont
	''' is DelegateIIW, so creating and updating a subsetted font use different types.
	''' </summary>
	Public DebenuPDFLibraryAddTrueTypeSubsettedFont As DelegateIIWWI

	Public DebenuPDFLibraryAddType1Font As DelegateIIW

	Public DebenuPDFLibraryAddU3DAnnotationFromFile As DelegateIIDDDDWI

	Public DebenuPDFLibraryAnalyseFile As DelegateIIWW

	''' <summary>
	''' AnnotationCount is DelegateII while DAGetAnnotationCount is DelegateIIII, so the DA and
	''' non-DA counts cannot be swapped.
	''' </summary>
	Public DebenuPDFLibraryAnnotationCount As DelegateII

	''' <summary>
	''' AnsiStringResultLength and StringResultLength are both DelegateII, so either field could
	''' hold the other's delegate unnoticed.
	''' </summary>
	Public DebenuPDFLibraryAnsiStringResultLength As DelegateII

	''' <summary>
	''' DelegateIID is shared by AppendSpace, MultiplyScale, SetLineWidth, SetPageUserUnit,
	''' SetRenderScale, SetScale, DASetTextExtractionWordGap, SetTextExtractionWordGap and the
	''' SetText spacing, size, rise, scaling and underline width and distance setters.
	''' </summary>
	Public DebenuPDFLibraryAppendSpace As DelegateIID

	''' <summary>
	''' AppendTableColumns and AppendTableRows are both DelegateIIII, and InsertTableColumns and
	''' InsertTableRows are both DelegateIIIII. A row operation can therefore be routed to the
	''' column export without a type error.
	''' </summary>
	Public DebenuPDFLibraryAppendTableColumns As DelegateIIII

	Public DebenuPDFLibraryAppendTableRows As DelegateIIII

	Public DebenuPDFLibraryAppendText As DelegateIIW

	Public DebenuPDFLibraryAppendToFile As DelegateIIW

	''' <summary>
	''' DelegateBII is shared by AppendToString, CreateBuffer, EndSignProcessToString,
	''' GetEmbeddedFileContentToString, GetObjectToString and GetXFAToString.
	''' </summary>
	Public DebenuPDFLibraryAppendToString As DelegateBII

	''' <summary>
	''' ApplyStyle, SaveStyle and RemoveStyle are all DelegateIIW, so nothing in their types ties
	''' each field to its own export.
	''' </summary>
	Public DebenuPDFLibraryApplyStyle As DelegateIIW

	Public DebenuPDFLibraryAttachAnnotToForm As DelegateIII

	Public DebenuPDFLibraryBalanceContentStream As DelegateII

	''' <summary>
	''' BalancePageTree is DelegateIII and BalanceContentStream is DelegateII.
	''' </summary>
	Public DebenuPDFLibraryBalancePageTree As DelegateIII

	''' <summary>
	''' BeginPageUpdate and EndPageUpdate are both DelegateII. The types neither tell them apart nor
	''' make sure one follows the other.
	''' </summary>
	Public DebenuPDFLibraryBeginPageUpdate As DelegateII

	''' <summary>
	''' CapturePageEx and DACapturePage are both DelegateIIII. CapturePage is DelegateIII and
	''' DACapturePageEx is DelegateIIIII.
	''' </summary>
	Public DebenuPDFLibraryCapturePage As DelegateIII

	Public DebenuPDFLibraryCapturePageEx As DelegateIIII

	Public DebenuPDFLibraryCharWidth As DelegateIII

	Public DebenuPDFLibraryCheckFileCompliance As DelegateIIWWII

	Public DebenuPDFLibraryCheckObjects As DelegateII

	Public DebenuPDFLibraryCheckPageAnnots As DelegateII

	Public DebenuPDFLibraryCheckPassword As DelegateIIW

	Public DebenuPDFLibraryClearFileList As DelegateIIW

	Public DebenuPDFLibraryClearImage As DelegateIII

	Public DebenuPDFLibraryClearPageLabels As DelegateII

	Public DebenuPDFLibraryClearTextFormatting As DelegateII

	Public DebenuPDFLibraryCloneOutlineAction As DelegateIII

	''' <summary>
	''' ClonePages is DelegateIIIII, the same type as DACapturePageEx, DAExtractPageTextBlocks,
	''' DAHasPageBox, DANormalizePage, GetCanvasDCEx and several Set fields.
	''' </summary>
	Public DebenuPDFLibraryClonePages As DelegateIIIII

	''' <summary>
	''' CloseOutline and OpenOutline are both DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryCloseOutline As DelegateIII

	Public DebenuPDFLibraryClosePath As DelegateII

	Public DebenuPDFLibraryCombineContentStreams As DelegateII

	Public DebenuPDFLibraryCompareOutlines As DelegateIIII

	Public DebenuPDFLibraryCompressContent As DelegateII

	Public DebenuPDFLibraryCompressFonts As DelegateIII

	Public DebenuPDFLibraryCompressImages As DelegateIII

	Public DebenuPDFLibraryCompressPage As DelegateII

	Public DebenuPDFLibraryContentStreamCount As DelegateII

	Public DebenuPDFLibraryContentStreamSafe As DelegateII

	''' <summary>
	''' CopyPageRanges is DelegateIIIW and CopyPageRangesEx is DelegateIIIWI. The Ex form shares its
	''' type with NewChildFormField and SetSignProcessFieldImageFromFile.
	''' </summary>
	Public DebenuPDFLibraryCopyPageRanges As DelegateIIIW

	Public DebenuPDFLibraryCopyPageRangesEx As DelegateIIIWI

	''' <summary>
	''' CreateBuffer, AddToBuffer and ReleaseBuffer each have a different delegate type.
	''' </summary>
	Public DebenuPDFLibraryCreateBuffer As DelegateBII

	''' <summary>
	''' CreateLibrary is the only field typed DelegateI. ReleaseLibrary, by contrast, shares
	''' DelegateII with many unrelated fields.
	''' </summary>
	Public DebenuPDFLibraryCreateLibrary As DelegateI

	Public DebenuPDFLibraryCreateNewObject As DelegateII

	Public DebenuPDFLibraryCreateTable As DelegateIIII

	Public DebenuPDFLibraryDAAppendFile As DelegateIII

	Public DebenuPDFLibraryDACapturePage As DelegateIIII

	Public DebenuPDFLibraryDACapturePageEx As DelegateIIIII

	Public DebenuPDFLibraryDACloseFile As DelegateIII

	Public DebenuPDFLibraryDADrawCapturedPage As DelegateIIIIIDDDD

	''' <summary>
	''' DADrawRotatedCapturedPage is the only DelegateIIIIIDDDDD field. DrawRotatedCapturedPage is
	''' DelegateIIIDDDDD, so the DA and non-DA rotated draws cannot be swapped.
	''' </summary>
	Public DebenuPDFLibraryDADrawRotatedCapturedPage As DelegateIIIIIDDDDD

	Public DebenuPDFLibraryDAEmbedFileStreams As DelegateIIIW

	''' <summary>
	''' DAExtractPageText shares DelegateWIIII with GetImageListItemFormatDesc. ExtractFilePageText
	''' is DelegateWIWWII.
	''' </summary>
	Public DebenuPDFLibraryDAExtractPageText As DelegateWIIII

	Public DebenuPDFLibraryDAExtractPageTextBlocks As DelegateIIIII

	Public DebenuPDFLibraryDAFindPage As DelegateIIII

	Public DebenuPDFLibraryDAGetAnnotationCount As DelegateIIII

	Public DebenuPDFLibraryDAGetFormFieldCount As DelegateIII

	''' <summary>
	''' DAGetFormFieldTitle and DAGetFormFieldValue are both DelegateWIII, just as GetFormFieldTitle
	''' and GetFormFieldValue are both DelegateWII. In each pair, a title read can be routed to the
	''' value export without a type error.
	''' </summary>
	Public DebenuPDFLibraryDAGetFormFieldTitle As DelegateWIII

	Public DebenuPDFLibraryDAGetFormFieldValue As DelegateWIII

	''' <summary>
	''' DAGetImageDataToString has the same type, DelegateBIIII, as GetImageListItemDataToString and
	''' GetPageMetricsToString.
	''' </summary>
	Public DebenuPDFLibraryDAGetImageDataToString As DelegateBIIII

	''' <summary>
	''' DAGetPageBox and GetTableCellDblProperty are also DelegateDIIIII.
	''' </summary>
	Public DebenuPDFLibraryDAGetImageDblProperty As DelegateDIIIII

	''' <summary>
	''' DelegateIIIIII is shared by DAGetImageIntProperty, DAMovePage, DARotatePage,
	''' GetTableCellIntProperty, SetCapturedPageTransparencyGroup and SetMeasureDictPDU.
	''' </summary>
	Public DebenuPDFLibraryDAGetImageIntProperty As DelegateIIIIII

	Public DebenuPDFLibraryDAGetImageListCount As DelegateIIII

	''' <summary>
	''' GetFormFieldJavaScript, GetFormFieldRichTextString, GetFormFieldSubmitActionString and
	''' GetFormFieldWebLink are also DelegateWIIW. The non-DA GetInformation is DelegateWII.
	''' </summary>
	Public DebenuPDFLibraryDAGetInformation As DelegateWIIW

	Public DebenuPDFLibraryDAGetObjectCount As DelegateIII

	''' <summary>
	''' DAGetObjectToString, DAGetPageContentToString, GetAnnotEmbeddedFileToString and
	''' GetAnnotSoundToString all share DelegateBIII.
	''' </summary>
	Public DebenuPDFLibraryDAGetObjectToString As DelegateBIII

	Public DebenuPDFLibraryDAGetPageBox As DelegateDIIIII

	Public DebenuPDFLibraryDAGetPageContentToString As DelegateBIII

	Public DebenuPDFLibraryDAGetPageCount As DelegateIII

	''' <summary>
	''' DAGetPageHeight and DAGetPageWidth are both DelegateDIII, and PageHeight and PageWidth are
	''' both DelegateDI. A swap within either pair would return one dimension in place of the other.
	''' </summary>
	Public DebenuPDFLibraryDAGetPageHeight As DelegateDIII

	Public DebenuPDFLibraryDAGetPageImageList As DelegateIIII

	''' <summary>
	''' DAGetPageLayout and DAGetPageMode are DelegateIII, DASetPageLayout and DASetPageMode are
	''' DelegateIIII, SetPageLayout and SetPageMode are DelegateIII, and GetPageLayout and
	''' GetPageMode are DelegateII. In every pair the layout and mode fields share a type.
	''' </summary>
	Public DebenuPDFLibraryDAGetPageLayout As DelegateIII

	Public DebenuPDFLibraryDAGetPageMode As DelegateIII

	Public DebenuPDFLibraryDAGetPageWidth As DelegateDIII

	''' <summary>
	''' Each DAGetTextBlock field has exactly the same delegate type as its GetTextBlock counterpart
	''' further down. For example, DAGetTextBlockBound and GetTextBlockBound are both DelegateDIIII,
	''' and both Count fields are DelegateIII. Mixing the two families therefore compiles cleanly.
	''' </summary>
	Public DebenuPDFLibraryDAGetTextBlockAsString As DelegateWIII

	Public DebenuPDFLibraryDAGetTextBlockBound As DelegateDIIII

	Public DebenuPDFLibraryDAGetTextBlockCharWidth As DelegateDIIII

	Public DebenuPDFLibraryDAGetTextBlockColor As DelegateDIIII

	Public DebenuPDFLibraryDAGetTextBlockColorType As DelegateIIII

	Public DebenuPDFLibraryDAGetTextBlockCount As DelegateIII

	Public DebenuPDFLibraryDAGetTextBlockFontName As DelegateWIII

	Public DebenuPDFLibraryDAGetTextBlockFontSize As DelegateDIII

	Public DebenuPDFLibraryDAGetTextBlockText As DelegateWIII

	''' <summary>
	''' DAHasPageBox is DelegateIIIII and HasPageBox is DelegateIII, so the two page-box checks
	''' cannot be swapped.
	''' </summary>
	Public DebenuPDFLibraryDAHasPageBox As DelegateIIIII

	Public DebenuPDFLibraryDAHidePage As DelegateIIII

	''' <summary>
	''' DAMovePage is DelegateIIIIII while MovePage is DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryDAMovePage As DelegateIIIIII

	Public DebenuPDFLibraryDANewPage As DelegateIII

	''' <summary>
	''' DANewPages is DelegateIIII while NewPages is DelegateIII. DANewPage shares DelegateIII with
	''' NewPages.
	''' </summary>
	Public DebenuPDFLibraryDANewPages As DelegateIIII

	''' <summary>
	''' DANormalizePage is DelegateIIIII and NormalizePage is DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryDANormalizePage As DelegateIIIII

	''' <summary>
	''' DAOpenFile and DAOpenFileReadOnly are both DelegateIIWW. Swapping their assignments would
	''' compile, so the field name is the only thing deciding whether the read-only export is used.
	''' </summary>
	Public DebenuPDFLibraryDAOpenFile As DelegateIIWW

	Public DebenuPDFLibraryDAOpenFileReadOnly As DelegateIIWW

	Public DebenuPDFLibraryDAPageRotation As DelegateIIII

	''' <summary>
	''' DAReleaseImageList is DelegateIIII while ReleaseImageList is DelegateIII, so these two
	''' cannot be substituted for each other.
	''' </summary>
	Public DebenuPDFLibraryDAReleaseImageList As DelegateIIII

	''' <summary>
	''' DAReleaseTextBlocks and ReleaseTextBlocks are both DelegateIII, the same type used by the
	''' other Release fields that take one more argument than ReleaseLibrary.
	''' </summary>
	Public DebenuPDFLibraryDAReleaseTextBlocks As DelegateIII

	''' <summary>
	''' DARemoveUsageRights is DelegateIII while RemoveUsageRights is DelegateII.
	''' </summary>
	Public DebenuPDFLibraryDARemoveUsageRights As DelegateIII

	''' <summary>
	''' DARenderPageToDC is the only DelegateIIIIDC field, and RenderPageToDC is the only
	''' DelegateIIDIC field.
	''' </summary>
	Public DebenuPDFLibraryDARenderPageToDC As DelegateIIIIDC

	''' <summary>
	''' DARenderPageToFile is DelegateIIIIIDW and DARenderPageToString is DelegateBIIIID. Their
	''' non-DA counterparts are DelegateIIDIIW and DelegateBIDII, so no DA render field matches its
	''' plain counterpart.
	''' </summary>
	Public DebenuPDFLibraryDARenderPageToFile As DelegateIIIIIDW

	Public DebenuPDFLibraryDARenderPageToString As DelegateBIIIID

	''' <summary>
	''' DARotatePage is DelegateIIIIII and RotatePage is DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryDARotatePage As DelegateIIIIII

	Public DebenuPDFLibraryDASaveAsFile As DelegateIIIW

	''' <summary>
	''' DASaveImageDataToFile and SaveImageListItemDataToFile share DelegateIIIIIW.
	''' </summary>
	Public DebenuPDFLibraryDASaveImageDataToFile As DelegateIIIIIW

	Public DebenuPDFLibraryDASetInformation As DelegateIIIWW

	Public DebenuPDFLibraryDASetPageBox As DelegateIIIIIDDDD

	Public DebenuPDFLibraryDASetPageLayout As DelegateIIII

	Public DebenuPDFLibraryDASetPageMode As DelegateIIII

	''' <summary>
	''' DASetPageSize is DelegateIIIIDD while SetPageSize is DelegateIIW, so their types do not
	''' match.
	''' </summary>
	Public DebenuPDFLibraryDASetPageSize As DelegateIIIIDD

	''' <summary>
	''' DASetRenderArea and DASetTextExtractionArea are DelegateIIDDDD, as are SetRenderArea,
	''' SetTextExtractionArea, SetCropBox, AddBoxToPath, AddPageMatrix, DrawImage and DrawLine. The
	''' other DASetTextExtraction fields likewise match their non-DA counterparts exactly.
	''' </summary>
	Public DebenuPDFLibraryDASetRenderArea As DelegateIIDDDD

	Public DebenuPDFLibraryDASetTextExtractionArea As DelegateIIDDDD

	Public DebenuPDFLibraryDASetTextExtractionOptions As DelegateIIII

	Public DebenuPDFLibraryDASetTextExtractionScaling As DelegateIIIDD

	Public DebenuPDFLibraryDASetTextExtractionWordGap As DelegateIID

	''' <summary>
	''' DAShiftedHeader shares DelegateIII with dozens of fields.
	''' </summary>
	Public DebenuPDFLibraryDAShiftedHeader As DelegateIII

	''' <summary>
	''' Decrypt is DelegateII, DecryptFile DelegateIIWWW, Encrypt DelegateIIWWII and EncryptFile
	''' DelegateIIWWWWII. None of these four can hold another's delegate.
	''' </summary>
	Public DebenuPDFLibraryDecrypt As DelegateII

	''' <summary>
	''' DecryptFile shares DelegateIIWWW with EmbedFile and MergeFiles.
	''' </summary>
	Public DebenuPDFLibraryDecryptFile As DelegateIIWWW

	Public DebenuPDFLibraryDeleteAnalysis As DelegateIII

	Public DebenuPDFLibraryDeleteAnnotation As DelegateIII

	Public DebenuPDFLibraryDeleteContentStream As DelegateII

	Public DebenuPDFLibraryDeleteFormField As DelegateIII

	Public DebenuPDFLibraryDeleteOptionalContentGroup As DelegateIII

	Public DebenuPDFLibraryDeletePageLGIDict As DelegateIII

	''' <summary>
	''' DeletePages, ExtractPages and InsertPages are all DelegateIIII. A delete could be routed to
	''' the insert or extract export without a type error.
	''' </summary>
	Public DebenuPDFLibraryDeletePages As DelegateIIII

	Public DebenuPDFLibraryDocJavaScriptAction As DelegateIIWW

	Public DebenuPDFLibraryDocumentCount As DelegateII

	''' <summary>
	''' DrawArc is the only DelegateIIDDDDDII field, and DrawEllipticArc is the only
	''' DelegateIIDDDDDDII field.
	''' </summary>
	Public DebenuPDFLibraryDrawArc As DelegateIIDDDDDII

	Public DebenuPDFLibraryDrawBarcode As DelegateIIDDDDWII

	''' <summary>
	''' DrawBox and DrawEllipse are both DelegateIIDDDDI.
	''' </summary>
	Public DebenuPDFLibraryDrawBox As DelegateIIDDDDI

	''' <summary>
	''' DrawCapturedPageMatrix is the only DelegateIIIDDDDDD field. Unlike DrawCapturedPage, it
	''' cannot be confused with the form field and annotation setters.
	''' </summary>
	Public DebenuPDFLibraryDrawCapturedPage As DelegateIIIDDDD

	Public DebenuPDFLibraryDrawCapturedPageMatrix As DelegateIIIDDDDDD

	''' <summary>
	''' DrawCircle is the only DelegateIIDDDI field.
	''' </summary>
	Public DebenuPDFLibraryDrawCircle As DelegateIIDDDI

	''' <summary>
	''' DrawDataMatrixSymbol is the only DelegateIIDDDWIII field, and DrawQRCode is the only
	''' DelegateIIDDDWII field.
	''' </summary>
	Public DebenuPDFLibraryDrawDataMatrixSymbol As DelegateIIDDDWIII

	Public DebenuPDFLibraryDrawEllipse As DelegateIIDDDDI

	Public DebenuPDFLibraryDrawEllipticArc As DelegateIIDDDDDDII

	''' <summary>
	''' DrawRotatedText, DrawSpacedText and DrawWrappedText are also DelegateIIDDDW.
	''' </summary>
	Public DebenuPDFLibraryDrawHTMLText As DelegateIIDDDW

	''' <summary>
	''' DrawHTMLTextBox and DrawHTMLTextBoxMatrix each have a type no other field uses.
	''' DrawHTMLTextMatrix, the only DelegateIIDWDDDDDD field, differs from both.
	''' </summary>
	Public DebenuPDFLibraryDrawHTMLTextBox As DelegateWIDDDDW

	Public DebenuPDFLibraryDrawHTMLTextBoxMatrix As DelegateWIDDWDDDDDD

	Public DebenuPDFLibraryDrawHTMLTextMatrix As DelegateIIDWDDDDDD

	Public DebenuPDFLibraryDrawImage As DelegateIIDDDD

	Public DebenuPDFLibraryDrawImageMatrix As DelegateIIDDDDDD

	''' <summary>
	''' DrawIntelligentMailBarcode is the only DelegateIIDDDDDDWI field.
	''' </summary>
	Public DebenuPDFLibraryDrawIntelligentMailBarcode As DelegateIIDDDDDDWI

	Public DebenuPDFLibraryDrawLine As DelegateIIDDDD

	''' <summary>
	''' DrawMultiLineText is DelegateIIDDWW and DrawRotatedMultiLineText is DelegateIIDDDWW.
	''' </summary>
	Public DebenuPDFLibraryDrawMultiLineText As DelegateIIDDWW

	Public DebenuPDFLibraryDrawPDF417Symbol As DelegateIIDDWI

	''' <summary>
	''' DrawPDF417Symbol is DelegateIIDDWI and DrawPDF417SymbolEx is DelegateIIDDWIIIIDD, so the
	''' plain and Ex forms cannot be swapped.
	''' </summary>
	Public DebenuPDFLibraryDrawPDF417SymbolEx As DelegateIIDDWIIIIDD

	''' <summary>
	''' DrawPath and DrawPathEvenOdd share DelegateIII, and SetClippingPath and
	''' SetClippingPathEvenOdd share DelegateII. In each pair the fill-rule variant depends only on
	''' which field holds which delegate.
	''' </summary>
	Public DebenuPDFLibraryDrawPath As DelegateIII

	Public DebenuPDFLibraryDrawPathEvenOdd As DelegateIII

	Public DebenuPDFLibraryDrawPostScriptXObject As DelegateIII

	Public DebenuPDFLibraryDrawQRCode As DelegateIIDDDWII

	''' <summary>
	''' DrawRotatedBox and DrawRoundedBox are both DelegateIIDDDDDI.
	''' </summary>
	Public DebenuPDFLibraryDrawRotatedBox As DelegateIIDDDDDI

	Public DebenuPDFLibraryDrawRotatedCapturedPage As DelegateIIIDDDDD

	Public DebenuPDFLibraryDrawRotatedImage As DelegateIIDDDDD

	Public DebenuPDFLibraryDrawRotatedMultiLineText As DelegateIIDDDWW

	Public DebenuPDFLibraryDrawRotatedText As DelegateIIDDDW

	''' <summary>
	''' FitRotatedTextBox is also DelegateIIDDDDDWI. DrawRotatedTextBoxEx has its own type,
	''' DelegateIIDDDDDWIIII.
	''' </summary>
	Public DebenuPDFLibraryDrawRotatedTextBox As DelegateIIDDDDDWI

	Public DebenuPDFLibraryDrawRotatedTextBoxEx As DelegateIIDDDDDWIIII

	Public DebenuPDFLibraryDrawRoundedBox As DelegateIIDDDDDI

	Public DebenuPDFLibraryDrawRoundedRotatedBox As DelegateIIDDDDDDI

	Public DebenuPDFLibraryDrawScaledImage As DelegateIIDDD

	Public DebenuPDFLibraryDrawSpacedText As DelegateIIDDDW

	''' <summary>
	''' DrawTableRows is the only DelegateDIIDDDII field.
	''' </summary>
	Public DebenuPDFLibraryDrawTableRows As DelegateDIIDDDII

	''' <summary>
	''' DrawText is the only DelegateIIDDW field, and DrawTextBoxMatrix is the only
	''' DelegateIIDDWIDDDDDD field.
	''' </summary>
	Public DebenuPDFLibraryDrawText As DelegateIIDDW

	Public DebenuPDFLibraryDrawTextArc As DelegateIIDDDDWI

	Public DebenuPDFLibraryDrawTextBox As DelegateIIDDDDWI

	Public DebenuPDFLibraryDrawTextBoxMatrix As DelegateIIDDWIDDDDDD

	Public DebenuPDFLibraryDrawWrappedText As DelegateIIDDDW

	''' <summary>
	''' EditableContentStream shares DelegateII with most of the content stream fields around it.
	''' Examples are CombineContentStreams, DeleteContentStream, EncapsulateContentStream and
	''' NewContentStream.
	''' </summary>
	Public DebenuPDFLibraryEditableContentStream As DelegateII

	Public DebenuPDFLibraryEmbedFile As DelegateIIWWW

	Public DebenuPDFLibraryEmbeddedFileCount As DelegateII

	Public DebenuPDFLibraryEncapsulateContentStream As DelegateII

	''' <summary>
	''' EncodePermissions and SetFontFlags are the only two fields typed DelegateIIIIIIIIII.
	''' </summary>
	Public DebenuPDFLibraryEncodePermissions As DelegateIIIIIIIIII

	''' <summary>
	''' Encrypt shares DelegateIIWWII with CheckFileCompliance, ExtractFilePageTextBlocks and
	''' StoreCustomDataFromFile.
	''' </summary>
	Public DebenuPDFLibraryEncrypt As DelegateIIWWII

	Public DebenuPDFLibraryEncryptFile As DelegateIIWWWWII

	Public DebenuPDFLibraryEncryptWithFingerprint As DelegateIIW

	Public DebenuPDFLibraryEncryptionAlgorithm As DelegateII

	Public DebenuPDFLibraryEncryptionStatus As DelegateII

	Public DebenuPDFLibraryEncryptionStrength As DelegateII

	Public DebenuPDFLibraryEndPageUpdate As DelegateII

	''' <summary>
	''' EndSignProcessToFile is DelegateIIIW and EndSignProcessToString is DelegateBII.
	''' </summary>
	Public DebenuPDFLibraryEndSignProcessToFile As DelegateIIIW

	Public DebenuPDFLibraryEndSignProcessToString As DelegateBII

	''' <summary>
	''' ExtractFilePageContentToString is the only DelegateBIWWI field.
	''' </summary>
	Public DebenuPDFLibraryExtractFilePageContentToString As DelegateBIWWI

	Public DebenuPDFLibraryExtractFilePageText As DelegateWIWWII

	Public DebenuPDFLibraryExtractFilePageTextBlocks As DelegateIIWWII

	''' <summary>
	''' ExtractFilePages is DelegateIIWWWW and ExtractFilePagesEx is DelegateIIWWWWI.
	''' </summary>
	Public DebenuPDFLibraryExtractFilePages As DelegateIIWWWW

	Public DebenuPDFLibraryExtractFilePagesEx As DelegateIIWWWWI

	Public DebenuPDFLibraryExtractPageRanges As DelegateIIW

	Public DebenuPDFLibraryExtractPageTextBlocks As DelegateIII

	Public DebenuPDFLibraryExtractPages As DelegateIIII

	''' <summary>
	''' FileListCount is DelegateIIW and FileListItem is the only DelegateWIWI field.
	''' </summary>
	Public DebenuPDFLibraryFileListCount As DelegateIIW

	Public DebenuPDFLibraryFileListItem As DelegateWIWI

	Public DebenuPDFLibraryFindFonts As DelegateII

	Public DebenuPDFLibraryFindFormFieldByTitle As DelegateIIW

	Public DebenuPDFLibraryFindImages As DelegateII

	''' <summary>
	''' FitImage is the only DelegateIIDDDDIII field.
	''' </summary>
	Public DebenuPDFLibraryFitImage As DelegateIIDDDDIII

	Public DebenuPDFLibraryFitRotatedTextBox As DelegateIIDDDDDWI

	Public DebenuPDFLibraryFitTextBox As DelegateIIDDDDWI

	''' <summary>
	''' FlattenAnnot is DelegateIIII. FlattenFormField and UpdateAndFlattenFormField are both
	''' DelegateIII, so those two can be swapped without a type error.
	''' </summary>
	Public DebenuPDFLibraryFlattenAnnot As DelegateIIII

	Public DebenuPDFLibraryFlattenFormField As DelegateIII

	Public DebenuPDFLibraryFontCount As DelegateII

	''' <summary>
	''' FontFamily, FontName and FontReference are all DelegateWI. FontSize and FontType are both
	''' DelegateII.
	''' </summary>
	Public DebenuPDFLibraryFontFamily As DelegateWI

	Public DebenuPDFLibraryFontHasKerning As DelegateII

	Public DebenuPDFLibraryFontName As DelegateWI

	Public DebenuPDFLibraryFontReference As DelegateWI

	Public DebenuPDFLibraryFontSize As DelegateII

	Public DebenuPDFLibraryFontType As DelegateII

	Public DebenuPDFLibraryFormFieldCount As DelegateII

	Public DebenuPDFLibraryFormFieldHasParent As DelegateIII

	Public DebenuPDFLibraryFormFieldJavaScriptAction As DelegateIIIWW

	Public DebenuPDFLibraryFormFieldWebLinkAction As DelegateIIIWW

	''' <summary>
	''' GetActionDest is DelegateIII, while GetActionType and GetActionURL are both DelegateWII.
	''' </summary>
	Public DebenuPDFLibraryGetActionDest As DelegateIII

	Public DebenuPDFLibraryGetActionType As DelegateWII

	Public DebenuPDFLibraryGetActionURL As DelegateWII

	Public DebenuPDFLibraryGetAnalysisInfo As DelegateWIII

	Public DebenuPDFLibraryGetAnnotActionID As DelegateIII

	''' <summary>
	''' GetAnnotDblProperty is DelegateDIII and SetAnnotDblProperty is DelegateIIIID, so the getter
	''' and setter have different types.
	''' </summary>
	Public DebenuPDFLibraryGetAnnotDblProperty As DelegateDIII

	Public DebenuPDFLibraryGetAnnotDest As DelegateIII

	Public DebenuPDFLibraryGetAnnotEmbeddedFileName As DelegateWIII

	''' <summary>
	''' DelegateIIIIW is shared by GetAnnotEmbeddedFileToFile, GetAnnotSoundToFile, PrintOptions,
	''' SetAnnotStrProperty and SetEmbeddedFileStrProperty.
	''' </summary>
	Public DebenuPDFLibraryGetAnnotEmbeddedFileToFile As DelegateIIIIW

	Public DebenuPDFLibraryGetAnnotEmbeddedFileToString As DelegateBIII

	Public DebenuPDFLibraryGetAnnotIntProperty As DelegateIIII

	Public DebenuPDFLibraryGetAnnotQuadCount As DelegateIII

	Public DebenuPDFLibraryGetAnnotQuadPoints As DelegateDIIII

	Public DebenuPDFLibraryGetAnnotSoundToFile As DelegateIIIIW

	Public DebenuPDFLibraryGetAnnotSoundToString As DelegateBIII

	Public DebenuPDFLibraryGetAnnotStrProperty As DelegateWIII

	''' <summary>
	''' GetBarcodeWidth is the only DelegateDIDWI field.
	''' </summary>
	Public DebenuPDFLibraryGetBarcodeWidth As DelegateDIDWI

	Public DebenuPDFLibraryGetBaseURL As DelegateWI

	Public DebenuPDFLibraryGetCSDictEPSG As DelegateIII

	Public DebenuPDFLibraryGetCSDictType As DelegateIII

	Public DebenuPDFLibraryGetCSDictWKT As DelegateWII

	''' <summary>
	''' GetCanvasDC is the only field typed DelegateCIII. GetCanvasDCEx is DelegateIIIII.
	''' </summary>
	Public DebenuPDFLibraryGetCanvasDC As DelegateCIII

	Public DebenuPDFLibraryGetCanvasDCEx As DelegateIIIII

	''' <summary>
	''' DelegateWIW is shared by GetCatalogInformation, GetCustomInformation, GetDocJavaScript,
	''' GetFormFieldValueByTitle, GetGlobalJavaScript, GetPageJavaScript, GetPrinterBins,
	''' GetPrinterMediaTypes, GetXFAFormFieldNames, GetXFAFormFieldValue and NewCustomPrinter.
	''' </summary>
	Public DebenuPDFLibraryGetCatalogInformation As DelegateWIW

	''' <summary>
	''' GetContentStreamToString, GetPageContentToString, SaveImageToString and SaveToString are all
	''' DelegateBI.
	''' </summary>
	Public DebenuPDFLibraryGetContentStreamToString As DelegateBI

	Public DebenuPDFLibraryGetCustomInformation As DelegateWIW

	Public DebenuPDFLibraryGetCustomKeys As DelegateWII

	Public DebenuPDFLibraryGetDefaultPrinterName As DelegateWI

	Public DebenuPDFLibraryGetDestName As DelegateWII

	Public DebenuPDFLibraryGetDestPage As DelegateIII

	Public DebenuPDFLibraryGetDestType As DelegateIII

	Public DebenuPDFLibraryGetDestValue As DelegateDIII

	Public DebenuPDFLibraryGetDocJavaScript As DelegateWIW

	Public DebenuPDFLibraryGetDocumentFileName As DelegateWI

	Public DebenuPDFLibraryGetDocumentFileSize As DelegateII

	''' <summary>
	''' GetDocumentID is DelegateIII and GetDocumentIdentifier is DelegateWIII.
	''' </summary>
	Public DebenuPDFLibraryGetDocumentID As DelegateIII

	Public DebenuPDFLibraryGetDocumentIdentifier As DelegateWIII

	Public DebenuPDFLibraryGetDocumentMetadata As DelegateWI

	Public DebenuPDFLibraryGetDocumentRepaired As DelegateII

	Public DebenuPDFLibraryGetDocumentResourceList As DelegateWI

	Public DebenuPDFLibraryGetEmbeddedFileContentToFile As DelegateIIIW

	Public DebenuPDFLibraryGetEmbeddedFileContentToString As DelegateBII

	Public DebenuPDFLibraryGetEmbeddedFileID As DelegateIII

	Public DebenuPDFLibraryGetEmbeddedFileIntProperty As DelegateIIII

	Public DebenuPDFLibraryGetEmbeddedFileStrProperty As DelegateWIII

	Public DebenuPDFLibraryGetEncryptionFingerprint As DelegateWI

	''' <summary>
	''' GetFileMetadata is the only DelegateWIWW field.
	''' </summary>
	Public DebenuPDFLibraryGetFileMetadata As DelegateWIWW

	''' <summary>
	''' GetFirstChildOutline, GetNextOutline, GetPrevOutline and GetParentOutline are all
	''' DelegateIII, and GetFirstOutline is DelegateII. A walk over the outline tree could follow
	''' the wrong link without a type error.
	''' </summary>
	Public DebenuPDFLibraryGetFirstChildOutline As DelegateIII

	Public DebenuPDFLibraryGetFirstOutline As DelegateII

	Public DebenuPDFLibraryGetFontEncoding As DelegateII

	Public DebenuPDFLibraryGetFontFlags As DelegateIII

	Public DebenuPDFLibraryGetFontID As DelegateIII

	Public DebenuPDFLibraryGetFontIsEmbedded As DelegateII

	Public DebenuPDFLibraryGetFontIsSubsetted As DelegateII

	Public DebenuPDFLibraryGetFontMetrics As DelegateIII

	Public DebenuPDFLibraryGetFontObjectNumber As DelegateII

	Public DebenuPDFLibraryGetFormFieldActionID As DelegateIIIW

	Public DebenuPDFLibraryGetFormFieldAlignment As DelegateIII

	Public DebenuPDFLibraryGetFormFieldAnnotFlags As DelegateIII

	''' <summary>
	''' GetFormFieldBackgroundColor, GetFormFieldBorderColor, GetFormFieldColor,
	''' GetFormFieldBorderProperty and GetFormFieldBound all share DelegateDIII.
	''' </summary>
	Public DebenuPDFLibraryGetFormFieldBackgroundColor As DelegateDIII

	Public DebenuPDFLibraryGetFormFieldBackgroundColorType As DelegateIII

	Public DebenuPDFLibraryGetFormFieldBorderColor As DelegateDIII

	Public DebenuPDFLibraryGetFormFieldBorderColorType As DelegateIII

	Public DebenuPDFLibraryGetFormFieldBorderProperty As DelegateDIII

	Public DebenuPDFLibraryGetFormFieldBorderStyle As DelegateIII

	Public DebenuPDFLibraryGetFormFieldBound As DelegateDIII

	''' <summary>
	''' GetFormFieldCaption is DelegateWII and GetFormFieldCaptionEx is DelegateWIII.
	''' </summary>
	Public DebenuPDFLibraryGetFormFieldCaption As DelegateWII

	Public DebenuPDFLibraryGetFormFieldCaptionEx As DelegateWIII

	Public DebenuPDFLibraryGetFormFieldCheckStyle As DelegateIII

	Public DebenuPDFLibraryGetFormFieldChildTitle As DelegateWII

	Public DebenuPDFLibraryGetFormFieldChoiceType As DelegateIII

	Public DebenuPDFLibraryGetFormFieldColor As DelegateDIII

	Public DebenuPDFLibraryGetFormFieldComb As DelegateIII

	Public DebenuPDFLibraryGetFormFieldDefaultValue As DelegateWII

	Public DebenuPDFLibraryGetFormFieldDescription As DelegateWII

	Public DebenuPDFLibraryGetFormFieldFlags As DelegateIII

	Public DebenuPDFLibraryGetFormFieldFontName As DelegateWII

	Public DebenuPDFLibraryGetFormFieldJavaScript As DelegateWIIW

	Public DebenuPDFLibraryGetFormFieldKidCount As DelegateIII

	Public DebenuPDFLibraryGetFormFieldKidTempIndex As DelegateIIII

	Public DebenuPDFLibraryGetFormFieldMaxLen As DelegateIII

	Public DebenuPDFLibraryGetFormFieldNoExport As DelegateIII

	Public DebenuPDFLibraryGetFormFieldPage As DelegateIII

	Public DebenuPDFLibraryGetFormFieldPrintable As DelegateIII

	Public DebenuPDFLibraryGetFormFieldReadOnly As DelegateIII

	Public DebenuPDFLibraryGetFormFieldRequired As DelegateIII

	Public DebenuPDFLibraryGetFormFieldRichTextString As DelegateWIIW

	Public DebenuPDFLibraryGetFormFieldRotation As DelegateIII

	Public DebenuPDFLibraryGetFormFieldSubCount As DelegateIII

	Public DebenuPDFLibraryGetFormFieldSubDisplayName As DelegateWIII

	Public DebenuPDFLibraryGetFormFieldSubName As DelegateWIII

	Public DebenuPDFLibraryGetFormFieldSubmitActionString As DelegateWIIW

	''' <summary>
	''' GetFormFieldTabOrder is DelegateIII and GetFormFieldTabOrderEx is DelegateIIII.
	''' </summary>
	Public DebenuPDFLibraryGetFormFieldTabOrder As DelegateIII

	Public DebenuPDFLibraryGetFormFieldTabOrderEx As DelegateIIII

	Public DebenuPDFLibraryGetFormFieldTextFlags As DelegateIIII

	''' <summary>
	''' GetFormFieldTextSize shares DelegateDII with GetTextBound.
	''' </summary>
	Public DebenuPDFLibraryGetFormFieldTextSize As DelegateDII

	Public DebenuPDFLibraryGetFormFieldTitle As DelegateWII

	Public DebenuPDFLibraryGetFormFieldType As DelegateIII

	Public DebenuPDFLibraryGetFormFieldValue As DelegateWII

	''' <summary>
	''' GetFormFieldValueByTitle is DelegateWIW while SetFormFieldValueByTitle is DelegateIIWW.
	''' </summary>
	Public DebenuPDFLibraryGetFormFieldValueByTitle As DelegateWIW

	Public DebenuPDFLibraryGetFormFieldVisible As DelegateIII

	Public DebenuPDFLibraryGetFormFieldWebLink As DelegateWIIW

	Public DebenuPDFLibraryGetFormFontCount As DelegateII

	Public DebenuPDFLibraryGetFormFontName As DelegateWII

	Public DebenuPDFLibraryGetGlobalJavaScript As DelegateWIW

	''' <summary>
	''' GetHTMLTextHeight, GetHTMLTextWidth and GetWrappedTextHeight share DelegateDIDW.
	''' GetHTMLTextLineCount and GetWrappedTextLineCount share DelegateIIDW.
	''' </summary>
	Public DebenuPDFLibraryGetHTMLTextHeight As DelegateDIDW

	Public DebenuPDFLibraryGetHTMLTextLineCount As DelegateIIDW

	Public DebenuPDFLibraryGetHTMLTextWidth As DelegateDIDW

	Public DebenuPDFLibraryGetImageID As DelegateIII

	Public DebenuPDFLibraryGetImageListCount As DelegateIII

	Public DebenuPDFLibraryGetImageListItemDataToString As DelegateBIIII

	Public DebenuPDFLibraryGetImageListItemDblProperty As DelegateDIIII

	Public DebenuPDFLibraryGetImageListItemFormatDesc As DelegateWIIII

	Public DebenuPDFLibraryGetImageListItemIntProperty As DelegateIIIII

	Public DebenuPDFLibraryGetImageMeasureDict As DelegateII

	''' <summary>
	''' GetImagePageCount is DelegateIIW and GetImagePageCountFromString is DelegateIIB.
	''' </summary>
	Public DebenuPDFLibraryGetImagePageCount As DelegateIIW

	Public DebenuPDFLibraryGetImagePageCountFromString As DelegateIIB

	Public DebenuPDFLibraryGetImagePtDataDict As DelegateII

	Public DebenuPDFLibraryGetInformation As DelegateWII

	''' <summary>
	''' GetInstalledFontsByCharset and GetInstalledFontsByCodePage are both DelegateWIII.
	''' </summary>
	Public DebenuPDFLibraryGetInstalledFontsByCharset As DelegateWIII

	Public DebenuPDFLibraryGetInstalledFontsByCodePage As DelegateWIII

	''' <summary>
	''' GetKerning is DelegateIIW while SetKerning is DelegateIIWI.
	''' </summary>
	Public DebenuPDFLibraryGetKerning As DelegateIIW

	Public DebenuPDFLibraryGetLatestPrinterNames As DelegateWI

	Public DebenuPDFLibraryGetMaxObjectNumber As DelegateII

	''' <summary>
	''' The MeasureDict count getters for bounds, GPTS and LPTS are all DelegateIII, and their item
	''' getters are all DelegateDIII. An index valid for one list could be applied to another
	''' without a type error.
	''' </summary>
	Public DebenuPDFLibraryGetMeasureDictBoundsCount As DelegateIII

	Public DebenuPDFLibraryGetMeasureDictBoundsItem As DelegateDIII

	Public DebenuPDFLibraryGetMeasureDictCoordinateSystem As DelegateIII

	Public DebenuPDFLibraryGetMeasureDictDCSDict As DelegateIII

	Public DebenuPDFLibraryGetMeasureDictGCSDict As DelegateIII

	Public DebenuPDFLibraryGetMeasureDictGPTSCount As DelegateIII

	Public DebenuPDFLibraryGetMeasureDictGPTSItem As DelegateDIII

	Public DebenuPDFLibraryGetMeasureDictLPTSCount As DelegateIII

	Public DebenuPDFLibraryGetMeasureDictLPTSItem As DelegateDIII

	''' <summary>
	''' GetMeasureDictPDU is DelegateIIII and SetMeasureDictPDU is DelegateIIIIII.
	''' </summary>
	Public DebenuPDFLibraryGetMeasureDictPDU As DelegateIIII

	Public DebenuPDFLibraryGetNamedDestination As DelegateIIW

	Public DebenuPDFLibraryGetNextOutline As DelegateIII

	''' <summary>
	''' GetObjectCount is DelegateII while DAGetObjectCount is DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryGetObjectCount As DelegateII

	Public DebenuPDFLibraryGetObjectDecodeError As DelegateIII

	Public DebenuPDFLibraryGetObjectToString As DelegateBII

	Public DebenuPDFLibraryGetOpenActionDestination As DelegateII

	Public DebenuPDFLibraryGetOpenActionJavaScript As DelegateWI

	Public DebenuPDFLibraryGetOptionalContentConfigCount As DelegateII

	''' <summary>
	''' GetOptionalContentConfigLocked and GetOptionalContentConfigState are both DelegateIIII.
	''' Their Set counterparts are both DelegateIIIII.
	''' </summary>
	Public DebenuPDFLibraryGetOptionalContentConfigLocked As DelegateIIII

	Public DebenuPDFLibraryGetOptionalContentConfigOrderCount As DelegateIII

	Public DebenuPDFLibraryGetOptionalContentConfigOrderItemID As DelegateIIII

	Public DebenuPDFLibraryGetOptionalContentConfigOrderItemLabel As DelegateWIII

	Public DebenuPDFLibraryGetOptionalContentConfigOrderItemLevel As DelegateIIII

	Public DebenuPDFLibraryGetOptionalContentConfigOrderItemType As DelegateIIII

	Public DebenuPDFLibraryGetOptionalContentConfigState As DelegateIIII

	Public DebenuPDFLibraryGetOptionalContentGroupID As DelegateIII

	Public DebenuPDFLibraryGetOptionalContentGroupName As DelegateWII

	Public DebenuPDFLibraryGetOptionalContentGroupPrintable As DelegateIII

	Public DebenuPDFLibraryGetOptionalContentGroupVisible As DelegateIII

	''' <summary>
	''' GetOrigin is DelegateII and SetOrigin is DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryGetOrigin As DelegateII

	Public DebenuPDFLibraryGetOutlineActionID As DelegateIII

	Public DebenuPDFLibraryGetOutlineColor As DelegateDIII

	Public DebenuPDFLibraryGetOutlineDest As DelegateIII

	Public DebenuPDFLibraryGetOutlineID As DelegateIII

	Public DebenuPDFLibraryGetOutlineJavaScript As DelegateWII

	Public DebenuPDFLibraryGetOutlineObjectNumber As DelegateIII

	Public DebenuPDFLibraryGetOutlineOpenFile As DelegateWII

	Public DebenuPDFLibraryGetOutlinePage As DelegateIII

	Public DebenuPDFLibraryGetOutlineStyle As DelegateIII

	Public DebenuPDFLibraryGetOutlineWebLink As DelegateWII

	''' <summary>
	''' GetPageBox is DelegateDIII while DAGetPageBox is DelegateDIIIII.
	''' </summary>
	Public DebenuPDFLibraryGetPageBox As DelegateDIII

	Public DebenuPDFLibraryGetPageColorSpaces As DelegateWII

	Public DebenuPDFLibraryGetPageContentToString As DelegateBI

	Public DebenuPDFLibraryGetPageImageList As DelegateIII

	Public DebenuPDFLibraryGetPageJavaScript As DelegateWIW

	Public DebenuPDFLibraryGetPageLGIDictContent As DelegateWII

	Public DebenuPDFLibraryGetPageLGIDictCount As DelegateII

	Public DebenuPDFLibraryGetPageLabel As DelegateWII

	Public DebenuPDFLibraryGetPageLayout As DelegateII

	Public DebenuPDFLibraryGetPageMetricsToString As DelegateBIIII

	Public DebenuPDFLibraryGetPageMode As DelegateII

	Public DebenuPDFLibraryGetPageText As DelegateWII

	''' <summary>
	''' GetPageUserUnit is DelegateDI and SetPageUserUnit is DelegateIID.
	''' </summary>
	Public DebenuPDFLibraryGetPageUserUnit As DelegateDI

	Public DebenuPDFLibraryGetPageViewPortCount As DelegateII

	Public DebenuPDFLibraryGetPageViewPortID As DelegateIII

	Public DebenuPDFLibraryGetParentOutline As DelegateIII

	Public DebenuPDFLibraryGetPrevOutline As DelegateIII

	''' <summary>
	''' GetPrintPreviewBitmapToString is the only DelegateBIWIIII field.
	''' </summary>
	Public DebenuPDFLibraryGetPrintPreviewBitmapToString As DelegateBIWIIII

	Public DebenuPDFLibraryGetPrinterBins As DelegateWIW

	''' <summary>
	''' GetPrinterDevModeToString is the only DelegateBIW field. SetPrinterDevModeFromString is
	''' DelegateIIB.
	''' </summary>
	Public DebenuPDFLibraryGetPrinterDevModeToString As DelegateBIW

	Public DebenuPDFLibraryGetPrinterMediaTypes As DelegateWIW

	Public DebenuPDFLibraryGetPrinterNames As DelegateWI

	''' <summary>
	''' GetRenderScale is DelegateDI while SetRenderScale is DelegateIID.
	''' </summary>
	Public DebenuPDFLibraryGetRenderScale As DelegateDI

	Public DebenuPDFLibraryGetSignProcessByteRange As DelegateIIII

	Public DebenuPDFLibraryGetSignProcessResult As DelegateIII

	Public DebenuPDFLibraryGetStringListCount As DelegateIII

	Public DebenuPDFLibraryGetStringListItem As DelegateWIII

	''' <summary>
	''' GetTabOrderMode is DelegateWI and SetTabOrderMode is DelegateIIW.
	''' </summary>
	Public DebenuPDFLibraryGetTabOrderMode As DelegateWI

	Public DebenuPDFLibraryGetTableCellDblProperty As DelegateDIIIII

	Public DebenuPDFLibraryGetTableCellIntProperty As DelegateIIIIII

	''' <summary>
	''' GetTableCellStrProperty is the only DelegateWIIIII field.
	''' </summary>
	Public DebenuPDFLibraryGetTableCellStrProperty As DelegateWIIIII

	''' <summary>
	''' GetTableColumnCount, GetTableLastDrawnRow and GetTableRowCount are all DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryGetTableColumnCount As DelegateIII

	Public DebenuPDFLibraryGetTableLastDrawnRow As DelegateIII

	Public DebenuPDFLibraryGetTableRowCount As DelegateIII

	Public DebenuPDFLibraryGetTempPath As DelegateWI

	''' <summary>
	''' GetTextAscent, GetTextDescent, GetTextHeight and GetTextSize are all DelegateDI, so any of
	''' them could return another's metric without a type error.
	''' </summary>
	Public DebenuPDFLibraryGetTextAscent As DelegateDI

	Public DebenuPDFLibraryGetTextBlockAsString As DelegateWIII

	Public DebenuPDFLibraryGetTextBlockBound As DelegateDIIII

	Public DebenuPDFLibraryGetTextBlockCharWidth As DelegateDIIII

	Public DebenuPDFLibraryGetTextBlockColor As DelegateDIIII

	Public DebenuPDFLibraryGetTextBlockColorType As DelegateIIII

	Public DebenuPDFLibraryGetTextBlockCount As DelegateIII

	Public DebenuPDFLibraryGetTextBlockFontName As DelegateWIII

	Public DebenuPDFLibraryGetTextBlockFontSize As DelegateDIII

	Public DebenuPDFLibraryGetTextBlockText As DelegateWIII

	Public DebenuPDFLibraryGetTextBound As DelegateDII

	Public DebenuPDFLibraryGetTextDescent As DelegateDI

	Public DebenuPDFLibraryGetTextHeight As DelegateDI

	Public DebenuPDFLibraryGetTextSize As DelegateDI

	''' <summary>
	''' GetTextWidth is the only DelegateDIW field.
	''' </summary>
	Public DebenuPDFLibraryGetTextWidth As DelegateDIW

	Public DebenuPDFLibraryGetUnicodeCharactersFromEncoding As DelegateWII

	Public DebenuPDFLibraryGetViewPortBBox As DelegateDIII

	Public DebenuPDFLibraryGetViewPortMeasureDict As DelegateIII

	Public DebenuPDFLibraryGetViewPortName As DelegateWII

	Public DebenuPDFLibraryGetViewPortPtDataDict As DelegateIII

	Public DebenuPDFLibraryGetViewerPreferences As DelegateIII

	''' <summary>
	''' GetWrappedText and GetWrappedTextBreakString are both DelegateWIDWW.
	''' </summary>
	Public DebenuPDFLibraryGetWrappedText As DelegateWIDWW

	Public DebenuPDFLibraryGetWrappedTextBreakString As DelegateWIDWW

	Public DebenuPDFLibraryGetWrappedTextHeight As DelegateDIDW

	Public DebenuPDFLibraryGetWrappedTextLineCount As DelegateIIDW

	Public DebenuPDFLibraryGetXFAFormFieldCount As DelegateII

	''' <summary>
	''' GetXFAFormFieldName is DelegateWII, while GetXFAFormFieldNames and GetXFAFormFieldValue are
	''' both DelegateWIW. SetXFAFormFieldValue is DelegateIIWW.
	''' </summary>
	Public DebenuPDFLibraryGetXFAFormFieldName As DelegateWII

	Public DebenuPDFLibraryGetXFAFormFieldNames As DelegateWIW

	Public DebenuPDFLibraryGetXFAFormFieldValue As DelegateWIW

	Public DebenuPDFLibraryGetXFAToString As DelegateBII

	Public DebenuPDFLibraryGlobalJavaScriptCount As DelegateII

	Public DebenuPDFLibraryGlobalJavaScriptPackageName As DelegateWII

	Public DebenuPDFLibraryHasFontResources As DelegateII

	Public DebenuPDFLibraryHasPageBox As DelegateIII

	Public DebenuPDFLibraryHidePage As DelegateII

	Public DebenuPDFLibraryImageCount As DelegateII

	''' <summary>
	''' ImageFillColor, ImageHeight, ImageHorizontalResolution, ImageResolutionUnits, ImageType,
	''' ImageVerticalResolution and ImageWidth are all DelegateII. Height and width, for example,
	''' could be swapped without a type error.
	''' </summary>
	Public DebenuPDFLibraryImageFillColor As DelegateII

	Public DebenuPDFLibraryImageHeight As DelegateII

	Public DebenuPDFLibraryImageHorizontalResolution As DelegateII

	Public DebenuPDFLibraryImageResolutionUnits As DelegateII

	Public DebenuPDFLibraryImageType As DelegateII

	Public DebenuPDFLibraryImageVerticalResolution As DelegateII

	Public DebenuPDFLibraryImageWidth As DelegateII

	''' <summary>
	''' SetupCustomPrinter is also DelegateIIWII.
	''' </summary>
	Public DebenuPDFLibraryImportEMFFromFile As DelegateIIWII

	Public DebenuPDFLibraryInsertPages As DelegateIIII

	Public DebenuPDFLibraryInsertTableColumns As DelegateIIIII

	Public DebenuPDFLibraryInsertTableRows As DelegateIIIII

	Public DebenuPDFLibraryIsAnnotFormField As DelegateIII

	''' <summary>
	''' IsLinearized and IsTaggedPDF are both DelegateII.
	''' </summary>
	Public DebenuPDFLibraryIsLinearized As DelegateII

	Public DebenuPDFLibraryIsTaggedPDF As DelegateII

	''' <summary>
	''' LastErrorCode is DelegateII while LastRenderError is DelegateWI.
	''' </summary>
	Public DebenuPDFLibraryLastErrorCode As DelegateII

	Public DebenuPDFLibraryLastRenderError As DelegateWI

	''' <summary>
	''' LibraryVersion, LibraryVersionEx and LicenseInfo all share DelegateWI.
	''' </summary>
	Public DebenuPDFLibraryLibraryVersion As DelegateWI

	Public DebenuPDFLibraryLibraryVersionEx As DelegateWI

	Public DebenuPDFLibraryLicenseInfo As DelegateWI

	''' <summary>
	''' LinearizeFile is the only DelegateIIWWWI field, and TransformFile is the only
	''' DelegateIIWWWII field.
	''' </summary>
	Public DebenuPDFLibraryLinearizeFile As DelegateIIWWWI

	''' <summary>
	''' NewPageFromCanvasDC is also DelegateIIDI.
	''' </summary>
	Public DebenuPDFLibraryLoadFromCanvasDC As DelegateIIDI

	Public DebenuPDFLibraryLoadFromFile As DelegateIIWW

	Public DebenuPDFLibraryLoadFromString As DelegateIIBW

	''' <summary>
	''' LoadState and SaveState are both DelegateII, so the types do not keep a save from being
	''' routed to the load export.
	''' </summary>
	Public DebenuPDFLibraryLoadState As DelegateII

	Public DebenuPDFLibraryMergeDocument As DelegateIII

	''' <summary>
	''' MergeFileList and MergeFileListFast share DelegateIIWW, so either field can hold the other's
	''' pointer without a compile error.
	''' </summary>
	Public DebenuPDFLibraryMergeFileList As DelegateIIWW

	Public DebenuPDFLibraryMergeFileListFast As DelegateIIWW

	Public DebenuPDFLibraryMergeFiles As DelegateIIWWW

	''' <summary>
	''' MergeTableCells is the only DelegateIIIIIII field.
	''' </summary>
	Public DebenuPDFLibraryMergeTableCells As DelegateIIIIIII

	''' <summary>
	''' MoveContentStream, MoveOutlineAfter and MoveOutlineBefore are all DelegateIIII.
	''' </summary>
	Public DebenuPDFLibraryMoveContentStream As DelegateIIII

	Public DebenuPDFLibraryMoveOutlineAfter As DelegateIIII

	Public DebenuPDFLibraryMoveOutlineBefore As DelegateIIII

	Public DebenuPDFLibraryMovePage As DelegateIII

	Public DebenuPDFLibraryMovePath As DelegateIIDD

	Public DebenuPDFLibraryMultiplyScale As DelegateIID

	Public DebenuPDFLibraryNewChildFormField As DelegateIIIWI

	Public DebenuPDFLibraryNewContentStream As DelegateII

	Public DebenuPDFLibraryNewCustomPrinter As DelegateWIW

	Public DebenuPDFLibraryNewDestination As DelegateIIIIIDDDD

	Public DebenuPDFLibraryNewDocument As DelegateII

	Public DebenuPDFLibraryNewFormField As DelegateIIWI

	Public DebenuPDFLibraryNewInternalPrinterObject As DelegateIII

	Public DebenuPDFLibraryNewNamedDestination As DelegateIIWI

	Public DebenuPDFLibraryNewOptionalContentGroup As DelegateIIW

	''' <summary>
	''' NewOutline is the only DelegateIIIWID field. NewStaticOutline is DelegateIIIW.
	''' </summary>
	Public DebenuPDFLibraryNewOutline As DelegateIIIWID

	Public DebenuPDFLibraryNewPage As DelegateII

	Public DebenuPDFLibraryNewPageFromCanvasDC As DelegateIIDI

	Public DebenuPDFLibraryNewPages As DelegateIII

	Public DebenuPDFLibraryNewPostScriptXObject As DelegateIIW

	''' <summary>
	''' NewRGBAxialShader is the only DelegateIIWDDDDDDDDDDI field.
	''' </summary>
	Public DebenuPDFLibraryNewRGBAxialShader As DelegateIIWDDDDDDDDDDI

	Public DebenuPDFLibraryNewSignProcessFromFile As DelegateIIWW

	''' <summary>
	''' NewSignProcessFromString and LoadFromString are both DelegateIIBW, and
	''' NewSignProcessFromFile matches LoadFromFile.
	''' </summary>
	Public DebenuPDFLibraryNewSignProcessFromString As DelegateIIBW

	Public DebenuPDFLibraryNewStaticOutline As DelegateIIIW

	Public DebenuPDFLibraryNewTilingPatternFromCapturedPage As DelegateIIWI

	''' <summary>
	''' Among the NoEmbedFontList fields, Add and RemoveName are DelegateIIW, Count and RemoveAll
	''' are DelegateII, Get is DelegateWII and RemoveIndex is DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryNoEmbedFontListAdd As DelegateIIW

	Public DebenuPDFLibraryNoEmbedFontListCount As DelegateII

	Public DebenuPDFLibraryNoEmbedFontListGet As DelegateWII

	Public DebenuPDFLibraryNoEmbedFontListRemoveAll As DelegateII

	Public DebenuPDFLibraryNoEmbedFontListRemoveIndex As DelegateIII

	Public DebenuPDFLibraryNoEmbedFontListRemoveName As DelegateIIW

	Public DebenuPDFLibraryNormalizePage As DelegateIII

	Public DebenuPDFLibraryOpenOutline As DelegateIII

	Public DebenuPDFLibraryOptionalContentGroupCount As DelegateII

	Public DebenuPDFLibraryOutlineCount As DelegateII

	Public DebenuPDFLibraryOutlineTitle As DelegateWII

	''' <summary>
	''' PageCount is DelegateII and DAGetPageCount is DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryPageCount As DelegateII

	Public DebenuPDFLibraryPageHasFontResources As DelegateIII

	Public DebenuPDFLibraryPageHeight As DelegateDI

	Public DebenuPDFLibraryPageJavaScriptAction As DelegateIIWW

	Public DebenuPDFLibraryPageRotation As DelegateII

	Public DebenuPDFLibraryPageWidth As DelegateDI

	Public DebenuPDFLibraryPrintDocument As DelegateIIWIII

	''' <summary>
	''' PrintDocumentToFile is the only DelegateIIWIIIW field, and PrintPagesToFile is the only
	''' DelegateIIWWIW field.
	''' </summary>
	Public DebenuPDFLibraryPrintDocumentToFile As DelegateIIWIIIW

	Public DebenuPDFLibraryPrintMode As DelegateIII

	Public DebenuPDFLibraryPrintOptions As DelegateIIIIW

	Public DebenuPDFLibraryPrintPages As DelegateIIWWI

	Public DebenuPDFLibraryPrintPagesToFile As DelegateIIWWIW

	''' <summary>
	''' ReleaseBuffer is DelegateIIB, the same type as AddTrueTypeFontFromString,
	''' GetImagePageCountFromString, SetAppendInputFromString, SetContentStreamFromString,
	''' SetHeaderCommentsFromString, SetPageContentFromString and SetPrinterDevModeFromString.
	''' </summary>
	Public DebenuPDFLibraryReleaseBuffer As DelegateIIB

	''' <summary>
	''' ReleaseImage, ReleaseImageList, ReleaseSignProcess, ReleaseStringList and ReleaseTextBlocks
	''' all share DelegateIII. The compiler does not stop a release being routed to the wrong
	''' export.
	''' </summary>
	Public DebenuPDFLibraryReleaseImage As DelegateIII

	Public DebenuPDFLibraryReleaseImageList As DelegateIII

	''' <summary>
	''' ReleaseLibrary is DelegateII, the same type as NewDocument, NewPage, PageCount,
	''' LastErrorCode and many others.
	''' </summary>
	Public DebenuPDFLibraryReleaseLibrary As DelegateII

	Public DebenuPDFLibraryReleaseSignProcess As DelegateIII

	Public DebenuPDFLibraryReleaseStringList As DelegateIII

	Public DebenuPDFLibraryReleaseTextBlocks As DelegateIII

	''' <summary>
	''' RemoveAppearanceStream and UpdateAppearanceStream are both DelegateIII.
	''' </summary>
	Public DebenuPDFLibraryRemoveAppearanceStream As DelegateIII

	Public DebenuPDFLibraryRemoveCustomInformation As DelegateIIW

	Public DebenuPDFLibraryRemoveDocument As DelegateIII

	Public DebenuPDFLibraryRemoveEmbeddedFile As DelegateIII

	Public DebenuPDFLibraryRemoveFormFieldBackgroundColor As DelegateIII

	Public DebenuPDFLibraryRemoveFormFieldBorderColor As DelegateIII

	Public DebenuPDFLibraryRemoveFormFieldChoiceSub As DelegateIIIW

	Public DebenuPDFLibraryRemoveGlobalJavaScript As DelegateIIW

	Public DebenuPDFLibraryRemoveOpenAction As DelegateII

	Public DebenuPDFLibraryRemoveOutline As DelegateIII

	Public DebenuPDFLibraryRemovePageBox As DelegateIII

	Public DebenuPDFLibraryRemoveSharedContentStreams As DelegateII

	Public DebenuPDFLibraryRemoveStyle As DelegateIIW

	Public DebenuPDFLibraryRemoveUsageRights As DelegateII

	Public DebenuPDFLibraryRemoveXFAEntries As DelegateIII

	''' <summary>
	''' RenderAsMultipageTIFFToFile is the only DelegateIIDWIIW field, and RenderDocumentToFile is
	''' the only DelegateIIDIIIW field.
	''' </summary>
	Public DebenuPDFLibraryRenderAsMultipageTIFFToFile As DelegateIIDWIIW

	Public DebenuPDFLibraryRenderDocumentToFile As DelegateIIDIIIW

	Public DebenuPDFLibraryRenderPageToDC As DelegateIIDIC

	Public DebenuPDFLibraryRenderPageToFile As DelegateIIDIIW

	Public DebenuPDFLibraryRenderPageToString As DelegateBIDII

	Public DebenuPDFLibraryReplaceFonts As DelegateIII

	Public DebenuPDFLibraryReplaceImage As DelegateIIII

	Public DebenuPDFLibraryReplaceTag As DelegateIIWW

	Public DebenuPDFLibraryRequestPrinterStatus As DelegateIII

	Public DebenuPDFLibraryRetrieveCustomDataToFile As DelegateIIWWI

	''' <summary>
	''' RetrieveCustomDataToString and StoreCustomDataFromString are the only fields whose type
	''' names contain S. Each has a type of its own.
	''' </summary>
	Public DebenuPDFLibraryRetrieveCustomDataToString As DelegateBISI

	Public DebenuPDFLibraryReverseImage As DelegateIII

	Public DebenuPDFLibraryRotatePage As DelegateIII

	Public DebenuPDFLibrarySaveFontToFile As DelegateIIW

	Public DebenuPDFLibrarySaveImageListItemDataToFile As DelegateIIIIIW

	Public DebenuPDFLibrarySaveImageToFile As DelegateIIW

	Public DebenuPDFLibrarySaveImageToString As DelegateBI

	Public DebenuPDFLibrarySaveState As DelegateII

	Public DebenuPDFLibrarySaveStyle As DelegateIIW

	Public DebenuPDFLibrarySaveToFile As DelegateIIW

	Public DebenuPDFLibrarySaveToString As DelegateBI

	Public DebenuPDFLibrarySecurityInfo As DelegateIII

	''' <summary>
	''' Each Select field here is DelegateIII, and each matching Selected field is DelegateII. A
	''' select and its query cannot be swapped, but SelectPage and SelectFont, for example, can.
	''' </summary>
	Public DebenuPDFLibrarySelectContentStream As DelegateIII

	Public DebenuPDFLibrarySelectDocument As DelegateIII

	Public DebenuPDFLibrarySelectFont As DelegateIII

	Public DebenuPDFLibrarySelectImage As DelegateIII

	Public DebenuPDFLibrarySelectPage As DelegateIII

	Public DebenuPDFLibrarySelectRenderer As DelegateIII

	Public DebenuPDFLibrarySelectedDocument As DelegateII

	Public DebenuPDFLibrarySelectedFont As DelegateII

	Public DebenuPDFLibrarySelectedImage As DelegateII

	Public DebenuPDFLibrarySelectedPage As DelegateII

	Public DebenuPDFLibrarySelectedRenderer As DelegateII

	Public DebenuPDFLibrarySetActionURL As DelegateIIIW

	Public DebenuPDFLibrarySetAnnotBorderColor As DelegateIIIDDD

	''' <summary>
	''' SetAnnotBorderStyle and SetFormFieldBorderStyle share DelegateIIIDIDD.
	''' </summary>
	Public DebenuPDFLibrarySetAnnotBorderStyle As DelegateIIIDIDD

	Public DebenuPDFLibrarySetAnnotContents As DelegateIIIW

	''' <summary>
	''' DelegateIIIID is shared by SetAnnotDblProperty, SetDestValue, SetMeasureDictBoundsItem,
	''' SetMeasureDictGPTSItem, SetMeasureDictLPTSItem, SetOutlineDestination and
	''' SetTableBorderWidth.
	''' </summary>
	Public DebenuPDFLibrarySetAnnotDblProperty As DelegateIIIID

	Public DebenuPDFLibrarySetAnnotIntProperty As DelegateIIIII

	Public DebenuPDFLibrarySetAnnotOptional As DelegateIIII

	''' <summary>
	''' SetAnnotQuadPoints is the only DelegateIIIIDDDDDDDD field.
	''' </summary>
	Public DebenuPDFLibrarySetAnnotQuadPoints As DelegateIIIIDDDDDDDD

	''' <summary>
	''' SetAnnotRect shares DelegateIIIDDDD with SetFormFieldBounds, SetMarkupAnnotStyle and
	''' SetSignProcessFieldBounds.
	''' </summary>
	Public DebenuPDFLibrarySetAnnotRect As DelegateIIIDDDD

	Public DebenuPDFLibrarySetAnnotStrProperty As DelegateIIIIW

	Public DebenuPDFLibrarySetAnsiMode As DelegateIII

	Public DebenuPDFLibrarySetAppendInputFromString As DelegateIIB

	Public DebenuPDFLibrarySetBaseURL As DelegateIIW

	Public DebenuPDFLibrarySetBlendMode As DelegateIII

	Public DebenuPDFLibrarySetBreakString As DelegateIIW

	Public DebenuPDFLibrarySetCSDictEPSG As DelegateIIII

	Public DebenuPDFLibrarySetCSDictType As DelegateIIII

	Public DebenuPDFLibrarySetCSDictWKT As DelegateIIIW

	Public DebenuPDFLibrarySetCairoFileName As DelegateIIW

	Public DebenuPDFLibrarySetCapturedPageOptional As DelegateIIII

	''' <summary>
	''' SetCapturedPageTransparencyGroup is DelegateIIIIII and SetPageTransparencyGroup is
	''' DelegateIIIII.
	''' </summary>
	Public DebenuPDFLibrarySetCapturedPageTransparencyGroup As DelegateIIIIII

	Public DebenuPDFLibrarySetCatalogInformation As DelegateIIWW

	Public DebenuPDFLibrarySetCharWidth As DelegateIIII

	Public DebenuPDFLibrarySetClippingPath As DelegateII

	Public DebenuPDFLibrarySetClippingPathEvenOdd As DelegateII

	Public DebenuPDFLibrarySetCompatibility As DelegateIIII

	Public DebenuPDFLibrarySetContentStreamFromString As DelegateIIB

	Public DebenuPDFLibrarySetContentStreamOptional As DelegateIII

	Public DebenuPDFLibrarySetCropBox As DelegateIIDDDD

	Public DebenuPDFLibrarySetCustomInformation As DelegateIIWW

	''' <summary>
	''' DelegateIIWD is shared by SetCustomLineDash, SetTextUnderlineCustomDash, every ColorSep
	''' setter without a leading field argument, and SetXFAFormFieldBorderWidth.
	''' </summary>
	Public DebenuPDFLibrarySetCustomLineDash As DelegateIIWD

	Public DebenuPDFLibrarySetDPLRFileName As DelegateIIW

	Public DebenuPDFLibrarySetDecodeMode As DelegateIII

	Public DebenuPDFLibrarySetDestProperties As DelegateIIIIIDDDD

	Public DebenuPDFLibrarySetDestValue As DelegateIIIID

	Public DebenuPDFLibrarySetDocumentMetadata As DelegateIIW

	Public DebenuPDFLibrarySetEmbeddedFileStrProperty As DelegateIIIIW

	''' <summary>
	''' DelegateIIDDD is shared by SetFillColor, SetLineColor, SetTextColor, SetTextHighlightColor,
	''' SetTextUnderlineColor and DrawScaledImage.
	''' </summary>
	Public DebenuPDFLibrarySetFillColor As DelegateIIDDD

	Public DebenuPDFLibrarySetFillColorCMYK As DelegateIIDDDD

	Public DebenuPDFLibrarySetFillColorSep As DelegateIIWD

	Public DebenuPDFLibrarySetFillShader As DelegateIIW

	Public DebenuPDFLibrarySetFillTilingPattern As DelegateIIW

	Public DebenuPDFLibrarySetFindImagesMode As DelegateIII

	Public DebenuPDFLibrarySetFontEncoding As DelegateIII

	''' <summary>
	''' Same type as EncodePermissions, DelegateIIIIIIIIII.
	''' </summary>
	Public DebenuPDFLibrarySetFontFlags As DelegateIIIIIIIIII

	Public DebenuPDFLibrarySetFormFieldAlignment As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldAnnotFlags As DelegateIIII

	''' <summary>
	''' DelegateIIIDDD is shared by SetFormFieldBackgroundColor, SetFormFieldBorderColor,
	''' SetFormFieldColor, SetAnnotBorderColor and SetOutlineColor.
	''' </summary>
	Public DebenuPDFLibrarySetFormFieldBackgroundColor As DelegateIIIDDD

	Public DebenuPDFLibrarySetFormFieldBackgroundColorCMYK As DelegateIIIDDDD

	''' <summary>
	''' SetFormFieldBackgroundColorGray, SetFormFieldBorderColorGray and SetFormFieldTextSize share
	''' DelegateIIID.
	''' </summary>
	Public DebenuPDFLibrarySetFormFieldBackgroundColorGray As DelegateIIID

	''' <summary>
	''' SetFormFieldBackgroundColorSep, SetFormFieldBorderColorSep and SetFormFieldColorSep share
	''' DelegateIIIWD.
	''' </summary>
	Public DebenuPDFLibrarySetFormFieldBackgroundColorSep As DelegateIIIWD

	Public DebenuPDFLibrarySetFormFieldBorderColor As DelegateIIIDDD

	Public DebenuPDFLibrarySetFormFieldBorderColorCMYK As DelegateIIIDDDD

	Public DebenuPDFLibrarySetFormFieldBorderColorGray As DelegateIIID

	Public DebenuPDFLibrarySetFormFieldBorderColorSep As DelegateIIIWD

	Public DebenuPDFLibrarySetFormFieldBorderStyle As DelegateIIIDIDD

	Public DebenuPDFLibrarySetFormFieldBounds As DelegateIIIDDDD

	Public DebenuPDFLibrarySetFormFieldCalcOrder As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldCaption As DelegateIIIW

	Public DebenuPDFLibrarySetFormFieldCheckStyle As DelegateIIIII

	Public DebenuPDFLibrarySetFormFieldChildTitle As DelegateIIIW

	Public DebenuPDFLibrarySetFormFieldChoiceSub As DelegateIIIIWW

	Public DebenuPDFLibrarySetFormFieldChoiceType As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldColor As DelegateIIIDDD

	Public DebenuPDFLibrarySetFormFieldColorCMYK As DelegateIIIDDDD

	Public DebenuPDFLibrarySetFormFieldColorSep As DelegateIIIWD

	Public DebenuPDFLibrarySetFormFieldComb As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldDefaultValue As DelegateIIIW

	Public DebenuPDFLibrarySetFormFieldDescription As DelegateIIIW

	Public DebenuPDFLibrarySetFormFieldFlags As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldFont As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldHighlightMode As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldIcon As DelegateIIIII

	''' <summary>
	''' SetFormFieldIconStyle, SetFormFieldTextFlags and SetTableCellAlignment share
	''' DelegateIIIIIIII.
	''' </summary>
	Public DebenuPDFLibrarySetFormFieldIconStyle As DelegateIIIIIIII

	Public DebenuPDFLibrarySetFormFieldMaxLen As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldNoExport As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldOptional As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldPage As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldPrintable As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldReadOnly As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldRequired As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldResetAction As DelegateIIIW

	Public DebenuPDFLibrarySetFormFieldRichTextString As DelegateIIIWW

	Public DebenuPDFLibrarySetFormFieldRotation As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldSignatureImage As DelegateIIIII

	Public DebenuPDFLibrarySetFormFieldStandardFont As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldSubmitAction As DelegateIIIWW

	''' <summary>
	''' SetSignProcessCustomDict is also DelegateIIIWWI.
	''' </summary>
	Public DebenuPDFLibrarySetFormFieldSubmitActionEx As DelegateIIIWWI

	Public DebenuPDFLibrarySetFormFieldTabOrder As DelegateIIII

	Public DebenuPDFLibrarySetFormFieldTextFlags As DelegateIIIIIIII

	Public DebenuPDFLibrarySetFormFieldTextSize As DelegateIIID

	Public DebenuPDFLibrarySetFormFieldTitle As DelegateIIIW

	Public DebenuPDFLibrarySetFormFieldValue As DelegateIIIW

	Public DebenuPDFLibrarySetFormFieldValueByTitle As DelegateIIWW

	Public DebenuPDFLibrarySetFormFieldVisible As DelegateIIII

	Public DebenuPDFLibrarySetGDIPlusFileName As DelegateIIW

	Public DebenuPDFLibrarySetGDIPlusOptions As DelegateIIII

	Public DebenuPDFLibrarySetHTMLBoldFont As DelegateIIWI

	Public DebenuPDFLibrarySetHTMLBoldItalicFont As DelegateIIWI

	Public DebenuPDFLibrarySetHTMLItalicFont As DelegateIIWI

	Public DebenuPDFLibrarySetHTMLNormalFont As DelegateIIWI

	Public DebenuPDFLibrarySetHeaderCommentsFromString As DelegateIIB

	Public DebenuPDFLibrarySetImageAsMask As DelegateIII

	Public DebenuPDFLibrarySetImageMask As DelegateIIDDDDDD

	''' <summary>
	''' SetImageMaskCMYK is the only DelegateIIDDDDDDDD field.
	''' </summary>
	Public DebenuPDFLibrarySetImageMaskCMYK As DelegateIIDDDDDDDD

	Public DebenuPDFLibrarySetImageMaskFromImage As DelegateIII

	Public DebenuPDFLibrarySetImageOptional As DelegateIII

	Public DebenuPDFLibrarySetImageResolution As DelegateIIIII

	Public DebenuPDFLibrarySetInformation As DelegateIIIW

	Public DebenuPDFLibrarySetJPEGQuality As DelegateIII

	Public DebenuPDFLibrarySetJavaScriptMode As DelegateIII

	Public DebenuPDFLibrarySetKerning As DelegateIIWI

	Public DebenuPDFLibrarySetLineCap As DelegateIII

	Public DebenuPDFLibrarySetLineColor As DelegateIIDDD

	Public DebenuPDFLibrarySetLineColorCMYK As DelegateIIDDDD

	Public DebenuPDFLibrarySetLineColorSep As DelegateIIWD

	''' <summary>
	''' SetLineDash shares DelegateIIDD with SetTextUnderlineDash, AddLineToPath, MovePath,
	''' StartPath and SetPageDimensions.
	''' </summary>
	Public DebenuPDFLibrarySetLineDash As DelegateIIDD

	Public DebenuPDFLibrarySetLineDashEx As DelegateIIW

	Public DebenuPDFLibrarySetLineJoin As DelegateIII

	Public DebenuPDFLibrarySetLineShader As DelegateIIW

	Public DebenuPDFLibrarySetLineWidth As DelegateIID

	Public DebenuPDFLibrarySetMarkupAnnotStyle As DelegateIIIDDDD

	Public DebenuPDFLibrarySetMeasureDictBoundsCount As DelegateIIII

	Public DebenuPDFLibrarySetMeasureDictBoundsItem As DelegateIIIID

	Public DebenuPDFLibrarySetMeasureDictCoordinateSystem As DelegateIIII

	Public DebenuPDFLibrarySetMeasureDictGPTSCount As DelegateIIII

	Public DebenuPDFLibrarySetMeasureDictGPTSItem As DelegateIIIID

	Public DebenuPDFLibrarySetMeasureDictLPTSCount As DelegateIIII

	Public DebenuPDFLibrarySetMeasureDictLPTSItem As DelegateIIIID

	Public DebenuPDFLibrarySetMeasureDictPDU As DelegateIIIIII

	Public DebenuPDFLibrarySetMeasurementUnits As DelegateIII

	Public DebenuPDFLibrarySetNeedAppearances As DelegateIII

	''' <summary>
	''' SetObjectFromString is the only DelegateIIIB field.
	''' </summary>
	Public DebenuPDFLibrarySetObjectFromString As DelegateIIIB

	Public DebenuPDFLibrarySetOpenActionDestination As DelegateIIII

	''' <summary>
	''' DelegateIIIIIDDDD is shared by SetOpenActionDestinationFull, NewDestination,
	''' SetDestProperties, DASetPageBox and DADrawCapturedPage.
	''' </summary>
	Public DebenuPDFLibrarySetOpenActionDestinationFull As DelegateIIIIIDDDD

	Public DebenuPDFLibrarySetOpenActionJavaScript As DelegateIIW

	Public DebenuPDFLibrarySetOpenActionMenu As DelegateIIW

	Public DebenuPDFLibrarySetOptionalContentConfigLocked As DelegateIIIII

	Public DebenuPDFLibrarySetOptionalContentConfigState As DelegateIIIII

	Public DebenuPDFLibrarySetOptionalContentGroupName As DelegateIIIW

	Public DebenuPDFLibrarySetOptionalContentGroupPrintable As DelegateIIII

	Public DebenuPDFLibrarySetOptionalContentGroupVisible As DelegateIIII

	Public DebenuPDFLibrarySetOrigin As DelegateIII

	Public DebenuPDFLibrarySetOutlineColor As DelegateIIIDDD

	Public DebenuPDFLibrarySetOutlineDestination As DelegateIIIID

	''' <summary>
	''' SetOutlineDestinationFull, SetOutlineDestinationZoom and SetOutlineRemoteDestination each
	''' have a type no other field uses.
	''' </summary>
	Public DebenuPDFLibrarySetOutlineDestinationFull As DelegateIIIIIIDDDD

	Public DebenuPDFLibrarySetOutlineDestinationZoom As DelegateIIIIDI

	Public DebenuPDFLibrarySetOutlineJavaScript As DelegateIIIW

	Public DebenuPDFLibrarySetOutlineNamedDestination As DelegateIIIW

	Public DebenuPDFLibrarySetOutlineOpenFile As DelegateIIIW

	Public DebenuPDFLibrarySetOutlineRemoteDestination As DelegateIIIWIIIDDDDI

	Public DebenuPDFLibrarySetOutlineStyle As DelegateIIIII

	Public DebenuPDFLibrarySetOutlineTitle As DelegateIIIW

	Public DebenuPDFLibrarySetOutlineWebLink As DelegateIIIW

	Public DebenuPDFLibrarySetOverprint As DelegateIIIII

	Public DebenuPDFLibrarySetPDFAMode As DelegateIII

	Public DebenuPDFLibrarySetPNGTransparencyColor As DelegateIIIII

	Public DebenuPDFLibrarySetPageActionMenu As DelegateIIW

	Public DebenuPDFLibrarySetPageBox As DelegateIIIDDDD

	Public DebenuPDFLibrarySetPageContentFromString As DelegateIIB

	Public DebenuPDFLibrarySetPageDimensions As DelegateIIDD

	Public DebenuPDFLibrarySetPageLayout As DelegateIII

	Public DebenuPDFLibrarySetPageMode As DelegateIII

	Public DebenuPDFLibrarySetPageSize As DelegateIIW

	Public DebenuPDFLibrarySetPageThumbnail As DelegateII

	Public DebenuPDFLibrarySetPageTransparencyGroup As DelegateIIIII

	Public DebenuPDFLibrarySetPageUserUnit As DelegateIID

	Public DebenuPDFLibrarySetPrecision As DelegateIII

	Public DebenuPDFLibrarySetPrinterDevModeFromString As DelegateIIB

	Public DebenuPDFLibrarySetRenderArea As DelegateIIDDDD

	Public DebenuPDFLibrarySetRenderCropType As DelegateIII

	Public DebenuPDFLibrarySetRenderDCErasePage As DelegateIII

	Public DebenuPDFLibrarySetRenderDCOffset As DelegateIIII

	Public DebenuPDFLibrarySetRenderOptions As DelegateIIII

	Public DebenuPDFLibrarySetRenderScale As DelegateIID

	Public DebenuPDFLibrarySetScale As DelegateIID

	Public DebenuPDFLibrarySetSignProcessCustomDict As DelegateIIIWWI

	Public DebenuPDFLibrarySetSignProcessCustomSubFilter As DelegateIIIW

	Public DebenuPDFLibrarySetSignProcessField As DelegateIIIW

	Public DebenuPDFLibrarySetSignProcessFieldBounds As DelegateIIIDDDD

	Public DebenuPDFLibrarySetSignProcessFieldImageFromFile As DelegateIIIWI

	''' <summary>
	''' SetSignProcessFieldImageFromString, SetSignProcessInfo and SetSignProcessPFXFromString each
	''' have a type no other field uses.
	''' </summary>
	Public DebenuPDFLibrarySetSignProcessFieldImageFromString As DelegateIIIBI

	Public DebenuPDFLibrarySetSignProcessFieldPage As DelegateIIII

	Public DebenuPDFLibrarySetSignProcessInfo As DelegateIIIWWW

	Public DebenuPDFLibrarySetSignProcessKeyset As DelegateIIII

	Public DebenuPDFLibrarySetSignProcessPFXFromFile As DelegateIIIWW

	Public DebenuPDFLibrarySetSignProcessPFXFromString As DelegateIIIBW

	Public DebenuPDFLibrarySetSignProcessPassthrough As DelegateIIII

	Public DebenuPDFLibrarySetSignProcessSubFilter As DelegateIIII

	Public DebenuPDFLibrarySetTabOrderMode As DelegateIIW

	''' <summary>
	''' SetTableBorderColor and SetTableThinBorders share DelegateIIIIDDD, and their CMYK forms
	''' share DelegateIIIIDDDD.
	''' </summary>
	Public DebenuPDFLibrarySetTableBorderColor As DelegateIIIIDDD

	Public DebenuPDFLibrarySetTableBorderColorCMYK As DelegateIIIIDDDD

	Public DebenuPDFLibrarySetTableBorderWidth As DelegateIIIID

	Public DebenuPDFLibrarySetTableCellAlignment As DelegateIIIIIIII

	''' <summary>
	''' SetTableCellBackgroundColor and SetTableCellTextColor share DelegateIIIIIIIDDD, and their
	''' CMYK forms share DelegateIIIIIIIDDDD.
	''' </summary>
	Public DebenuPDFLibrarySetTableCellBackgroundColor As DelegateIIIIIIIDDD

	Public DebenuPDFLibrarySetTableCellBackgroundColorCMYK As DelegateIIIIIIIDDDD

	''' <summary>
	''' SetTableCellBorderColor and its CMYK form each have a type of their own, one letter longer
	''' than the background and text colour setters.
	''' </summary>
	Public DebenuPDFLibrarySetTableCellBorderColor As DelegateIIIIIIIIDDD

	Public DebenuPDFLibrarySetTableCellBorderColorCMYK As DelegateIIIIIIIIDDDD

	''' <summary>
	''' SetTableCellBorderWidth and SetTableCellPadding share DelegateIIIIIIIID.
	''' </summary>
	Public DebenuPDFLibrarySetTableCellBorderWidth As DelegateIIIIIIIID

	Public DebenuPDFLibrarySetTableCellContent As DelegateIIIIIW

	Public DebenuPDFLibrarySetTableCellPadding As DelegateIIIIIIIID

	Public DebenuPDFLibrarySetTableCellTextColor As DelegateIIIIIIIDDD

	Public DebenuPDFLibrarySetTableCellTextColorCMYK As DelegateIIIIIIIDDDD

	''' <summary>
	''' SetTableCellTextSize is the only DelegateIIIIIIID field.
	''' </summary>
	Public DebenuPDFLibrarySetTableCellTextSize As DelegateIIIIIIID

	''' <summary>
	''' SetTableColumnWidth and SetTableRowHeight share DelegateIIIIID.
	''' </summary>
	Public DebenuPDFLibrarySetTableColumnWidth As DelegateIIIIID

	Public DebenuPDFLibrarySetTableRowHeight As DelegateIIIIID

	Public DebenuPDFLibrarySetTableThinBorders As DelegateIIIIDDD

	Public DebenuPDFLibrarySetTableThinBordersCMYK As DelegateIIIIDDDD

	Public DebenuPDFLibrarySetTempFile As DelegateIIW

	Public DebenuPDFLibrarySetTempPath As DelegateIIW

	Public DebenuPDFLibrarySetTextAlign As DelegateIII

	Public DebenuPDFLibrarySetTextCharSpacing As DelegateIID

	Public DebenuPDFLibrarySetTextColor As DelegateIIDDD

	Public DebenuPDFLibrarySetTextColorCMYK As DelegateIIDDDD

	Public DebenuPDFLibrarySetTextColorSep As DelegateIIWD

	Public DebenuPDFLibrarySetTextExtractionArea As DelegateIIDDDD

	Public DebenuPDFLibrarySetTextExtractionOptions As DelegateIIII

	Public DebenuPDFLibrarySetTextExtractionScaling As DelegateIIIDD

	Public DebenuPDFLibrarySetTextExtractionWordGap As DelegateIID

	Public DebenuPDFLibrarySetTextHighlight As DelegateIII

	Public DebenuPDFLibrarySetTextHighlightColor As DelegateIIDDD

	Public DebenuPDFLibrarySetTextHighlightColorCMYK As DelegateIIDDDD

	Public DebenuPDFLibrarySetTextHighlightColorSep As DelegateIIWD

	Public DebenuPDFLibrarySetTextMode As DelegateIII

	Public DebenuPDFLibrarySetTextRise As DelegateIID

	Public DebenuPDFLibrarySetTextScaling As DelegateIID

	Public DebenuPDFLibrarySetTextShader As DelegateIIW

	Public DebenuPDFLibrarySetTextSize As DelegateIID

	Public DebenuPDFLibrarySetTextSpacing As DelegateIID

	Public DebenuPDFLibrarySetTextUnderline As DelegateIII

	Public DebenuPDFLibrarySetTextUnderlineColor As DelegateIIDDD

	Public DebenuPDFLibrarySetTextUnderlineColorCMYK As DelegateIIDDDD

	Public DebenuPDFLibrarySetTextUnderlineColorSep As DelegateIIWD

	Public DebenuPDFLibrarySetTextUnderlineCustomDash As DelegateIIWD

	Public DebenuPDFLibrarySetTextUnderlineDash As DelegateIIDD

	Public DebenuPDFLibrarySetTextUnderlineDistance As DelegateIID

	Public DebenuPDFLibrarySetTextUnderlineWidth As DelegateIID

	Public DebenuPDFLibrarySetTextWordSpacing As DelegateIID

	Public DebenuPDFLibrarySetTransparency As DelegateIII

	Public DebenuPDFLibrarySetViewerPreferences As DelegateIIII

	Public DebenuPDFLibrarySetXFAFormFieldAccess As DelegateIIWI

	''' <summary>
	''' SetXFAFormFieldBorderColor is the only DelegateIIWDDD field.
	''' </summary>
	Public DebenuPDFLibrarySetXFAFormFieldBorderColor As DelegateIIWDDD

	Public DebenuPDFLibrarySetXFAFormFieldBorderPresence As DelegateIIWI

	Public DebenuPDFLibrarySetXFAFormFieldBorderWidth As DelegateIIWD

	Public DebenuPDFLibrarySetXFAFormFieldValue As DelegateIIWW

	Public DebenuPDFLibrarySetXFAFromString As DelegateIIBI

	Public DebenuPDFLibrarySetupCustomPrinter As DelegateIIWII

	''' <summary>
	''' SignFile is the only DelegateIIWWWWWWWWW field. With that many parameters, any two
	''' neighbours of the same type can be passed in swapped order and the call still compiles.
	''' </summary>
	Public DebenuPDFLibrarySignFile As DelegateIIWWWWWWWWW

	Public DebenuPDFLibrarySplitPageText As DelegateIII

	Public DebenuPDFLibraryStartPath As DelegateIIDD

	Public DebenuPDFLibraryStoreCustomDataFromFile As DelegateIIWWII

	Public DebenuPDFLibraryStoreCustomDataFromString As DelegateIISBII

	Public DebenuPDFLibraryStringResultLength As DelegateII

	''' <summary>
	''' TestTempPath is DelegateII, GetTempPath is DelegateWI and SetTempPath is DelegateIIW.
	''' </summary>
	Public DebenuPDFLibraryTestTempPath As DelegateII

	Public DebenuPDFLibraryTransformFile As DelegateIIWWWII

	''' <summary>
	''' UnlockKey is DelegateIIW and Unlocked is DelegateII.
	''' </summary>
	Public DebenuPDFLibraryUnlockKey As DelegateIIW

	Public DebenuPDFLibraryUnlocked As DelegateII

	Public DebenuPDFLibraryUpdateAndFlattenFormField As DelegateIII

	Public DebenuPDFLibraryUpdateAppearanceStream As DelegateIII

	Public DebenuPDFLibraryUpdateTrueTypeSubsettedFont As DelegateIIW

	''' <summary>
	''' UseKerning and UseUnsafeContentStreams are both DelegateIII, the same type as many other
	''' switches such as SetAnsiMode and SetPDFAMode.
	''' </summary>
	Public DebenuPDFLibraryUseKerning As DelegateIII

	Public DebenuPDFLibraryUseUnsafeContentStreams As DelegateIII

End Class
