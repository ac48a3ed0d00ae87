Namespace myPdfLib

''' <summary>
''' Source of the parts list MyPdfCls works on: the active assembly (Iam) or the parts list of the
''' active drawing (Idw).
''' </summary>
Public Enum EBomModus
    Iam
    Idw
End Enum

''' <summary>
''' Column indexes of the BOM table built in MyPdfCls.BuildBomDb: 0 "drucken", 3 "InvFileName",
''' 6 "Idw ?".
''' </summary>
Public Enum EBomDb
    Auswahl = 0
    FileName = 3
    HasIdw = 6
End Enum

''' <summary>
''' Field indexes of a property entry (PDF_COL, PDF_SORT, ...): DisplayName, Name, InternalName,
''' PropId, as frm_Select_Props writes them.
''' </summary>
Public Enum EProps
    DisplayName = 0
    Name = 1
    InternalName = 2
End Enum

''' <summary>
''' Field indexes of a row of a PDF_STAMP_ table, as frm_SetupStamps writes it: 0 set number,
''' 1 name, 2 media boxes, 3 stamp text, 4 X, 5 Y, 6 factor, 7 name of the whole table.
''' </summary>
Public Enum EStampDbCol
    SetNr = 0
    MediaBox = 2
    Stempel = 3
    XKoor = 4
    YKoor = 5
    Satzname = 7
End Enum

''' <summary>
''' Field indexes of a row of a PDF_PRT_ table, as frmSetupPdfPrint writes it: 0 set number,
''' 1 name, 2 media boxes, 3 printer, 4 sheet, 5 colour, 6 quality, 7 orientation, 8 collate,
''' 9 duplex, 10 fit, 11 rotate, 12 name of the whole table. The PDF_ names are also the names of
''' the tables that list the choices of that setting.
''' </summary>
Public Enum Pdf
    SetNr = 0
    MediaBox = 2
    Printer = 3
    PDF_SHEET = 4
    PDF_COLOR = 5
    PDF_QUALITY = 6
    PDF_ORIANTATION = 7
    PDF_COLLATE = 8
    PDF_DUPLEX = 9
    PDF_FIT = 10
    PDF_ROTATION = 11
    Satzname = 12
End Enum

End Namespace
