' Wraps named sections of a shared myCfgCls configuration as typed properties. Each class keeps
' one string row, _cHelp, as row 0 of the list _aWerte read from the parent's Basis table, and
' maps enum values to slots in that row. Every setter that touches the row writes its slot and
' then calls SaveToParent, which marks the parent dirty and writes the whole row list back, so
' each single assignment persists the full row. Other properties skip the row and read or write
' separate parent tables or ini entries directly. Boolean slots are stored as "0"/"1" in the PDF
' and CNV classes but as "True"/"False" in the job class.
Namespace myLib

    ''' <summary>
    ''' Holds the PDF export settings kept in the PDF_BASIS row.
    ''' </summary>
    Public Class myPdfCfgCls

#Region "Declarations"

        ''' <summary>
        ''' Table and key names handed to the parent. Within this class only Basis is used; the
        ''' others are names for parent tables that this class never reads.
        ''' </summary>
        Public Structure Name
            Public Const Basis As String = "PDF_BASIS"
            Public Const Pdf_Prt_ As String = "PDF_PRT_"
            Public Const Stamp_ As String = "PDF_STAMP_"
            Public Const PropertyList As String = "PDF_PROPERTY"
            Public Const PropertySort As String = "PDF_SORT"
            Public Const PropertyCol As String = "PDF_COL"
            Public Const Compare As String = "PDF_COMPARE"
            Public Const Ask As String = "PDF_ASK"
        End Structure


        ''' <summary>
        ''' Konfiguration für Job Prozess
        ''' </summary>
        Public Enum ePdf
            ''' <summary>
            ''' Values are slot indexes into _cHelp, not a running sequence. Changing a value moves
            ''' its property to a different stored column and orphans data already saved under the
            ''' old index.
            ''' </summary>
            PRG_MOD = 0

            Openfolder = 2
            Zufassen = 3

            PDF_ROWNAME_IDW = 9

            PDF_ROWNAME_IAM = 20
            PDF_HEADNAME_IDW = 10
            PDF3D = 11
            DXF = 19


            Stp = 24
            Xls = 25

            CMPID = 99

        End Enum

#End Region
        ''' <summary>
        ''' List of rows as read from or written to the parent. Only row 0 is used, and it is kept
        ''' pointing at _cHelp.
        ''' </summary>
        Private ReadOnly _aWerte As ArrayList
        ''' <summary>
        ''' Declared with upper bound 60, so a fresh row has 61 slots (0 to 60). When the Basis
        ''' table exists, the constructor replaces it with the stored row, whose length is whatever
        ''' was saved.
        ''' </summary>
        Private ReadOnly _cHelp(60) As String

        ''' <summary>
        ''' If the parent already has the Basis table, row 0 of it becomes _cHelp. Otherwise every
        ''' slot is filled with "-" and a one-row list is built locally. Nothing reaches the parent
        ''' until the first setter runs, so merely constructing the object does not mark the
        ''' configuration dirty.
        ''' </summary>
        Public Sub New(ByVal oParent As myCfgCls)
            _Parent = oParent
            If _Parent.Cfg_Table_Chk(Name.Basis) Then
                _aWerte = _Parent.ReadXmlArray(Name.Basis)
                _cHelp = _aWerte(0)
            Else
                For I As Long = 0 To _cHelp.Count - 1
                    _cHelp(I) = "-"
                Next
                _aWerte = New ArrayList
                _aWerte.Add(_cHelp)
            End If

        End Sub
        ''' <summary>
        ''' Sets the parent's Dirty flag, puts the current row back at index 0, passes the table
        ''' name and the row length (61 for a fresh row) to Cfg_Table_Create, and only then writes
        ''' the whole list. Every slot setter ends here.
        ''' </summary>
        Private Sub SaveToParent()
            _Parent.Dirty = True
            _aWerte(0) = _cHelp

            _Parent.Cfg_Table_Create(Name.Basis, _cHelp.Count)
            _Parent.WriteXmlArray(Name.Basis, _aWerte)
        End Sub
        ''' <summary>
        ''' Set once in the constructor. All reads and writes of the Basis table and of the other
        ''' tables go through this parent.
        ''' </summary>
        Public Property _Parent As myCfgCls
        Public Property _Dirty As Boolean = False
#Region "Variablen"


        ''' <summary>
        ''' String slots are returned as stored. On a fresh row they read "-", not an empty string.
        ''' </summary>
        Public Property PdfHeadNameIDW As String
            Get
                Return _cHelp(ePdf.PDF_HEADNAME_IDW)
            End Get
            Set(value As String)
                _cHelp(ePdf.PDF_HEADNAME_IDW) = value
                SaveToParent()
            End Set
        End Property
        Public Property PdfRowNameIDW As String
            Get
                Return _cHelp(ePdf.PDF_ROWNAME_IDW)
            End Get
            Set(value As String)
                _cHelp(ePdf.PDF_ROWNAME_IDW) = value
                SaveToParent()
            End Set
        End Property
        Public Property PdfRowNameIAM As String
            Get
                Return _cHelp(ePdf.PDF_ROWNAME_IAM)
            End Get
            Set(value As String)
                _cHelp(ePdf.PDF_ROWNAME_IAM) = value
                SaveToParent()
            End Set
        End Property


        ''' <summary>
        ''' Only the exact text "0" counts as false. On a fresh row the slot holds "-", so DxfMode
        ''' reads True until it is set explicitly. For example, "-" &lt;&gt; "0" means the getter
        ''' returns True, and setting False stores "0".
        ''' </summary>
        Public Property DxfMode As Boolean
            Get
                If _cHelp(ePdf.DXF) = "0" Then Return False
                Return True
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(ePdf.DXF) = "1"
                Else
                    _cHelp(ePdf.DXF) = "0"
                End If
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' Same rule as DxfMode on slot 11: anything but "0", including the "-" default, reads as
        ''' True.
        ''' </summary>
        Public Property PDF3DMode As Boolean
            Get
                If _cHelp(ePdf.PDF3D) = "0" Then Return False
                Return True
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(ePdf.PDF3D) = "1"
                Else
                    _cHelp(ePdf.PDF3D) = "0"
                End If
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' OpenFolder and ZusaFassen use slots 2 and 3 with the same rule that only "0" is false.
        ''' </summary>
        Public Property OpenFolder As Boolean
            Get
                If _cHelp(ePdf.Openfolder) = "0" Then Return False
                Return True
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(ePdf.Openfolder) = "1"
                Else
                    _cHelp(ePdf.Openfolder) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        Public Property ZusaFassen As Boolean
            Get
                If _cHelp(ePdf.Zufassen) = "0" Then Return False
                Return True
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(ePdf.Zufassen) = "1"
                Else
                    _cHelp(ePdf.Zufassen) = "0"
                End If
                SaveToParent()
            End Set
        End Property


        ''' <summary>
        ''' StpMode and XlsMode use slots 24 and 25. A new installation therefore starts with both
        ''' reading True.
        ''' </summary>
        Public Property StpMode As Boolean
            Get
                If _cHelp(ePdf.Stp) = "0" Then Return False
                Return True
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(ePdf.Stp) = "1"
                Else
                    _cHelp(ePdf.Stp) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        Public Property XlsMode As Boolean
            Get
                If _cHelp(ePdf.Xls) = "0" Then Return False
                Return True
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(ePdf.Xls) = "1"
                Else
                    _cHelp(ePdf.Xls) = "0"
                End If
                SaveToParent()
            End Set
        End Property


#End Region

    End Class


    ''' <summary>
    ''' Holds converter settings. Per-type text values and one flag live in the CNV_BASIS row, while
    ''' four list-valued settings each occupy a whole parent table of their own.
    ''' </summary>
    Public Class myCnvCfgCls

#Region "Declarations"

        ''' <summary>
        ''' Basis names the slot row. Border, Title, ExChange and ExLayer are whole tables read and
        ''' written directly by the list properties below, not slots of _cHelp.
        ''' </summary>
        Public Structure Name
            Public Const Basis As String = "CNV_BASIS"
            Public Const Border As String = "CNV_BORDER"
            Public Const Title As String = "CNV_TITLE"
            Public Const ExChange As String = "CNV_EXCHANGE"
            Public Const ExLayer As String = "CNV_EXLAYER"
        End Structure


        ''' <summary>
        ''' Konfiguration für Job Prozess
        ''' </summary>
        Public Enum eCnv
            ''' <summary>
            ''' Unlike the other enums here, the slots are contiguous, 0 to 7, well inside the
            ''' 61-slot row.
            ''' </summary>
            IDW = 0
            IAM = 1
            IAMS = 2
            IPT = 3
            IPTS = 4
            Border = 5
            Title = 6
            Komplex = 7

        End Enum

#End Region
        Private ReadOnly _aWerte As ArrayList
        Private ReadOnly _cHelp(60) As String

        ''' <summary>
        ''' Same pattern as the PDF class: load row 0 of CNV_BASIS if the table exists, otherwise
        ''' start from 61 "-" slots without touching the parent.
        ''' </summary>
        Public Sub New(ByVal oParent As myCfgCls)
            _Parent = oParent
            If _Parent.Cfg_Table_Chk(Name.Basis) Then
                _aWerte = _Parent.ReadXmlArray(Name.Basis)
                _cHelp = _aWerte(0)
            Else
                For I As Long = 0 To _cHelp.Count - 1
                    _cHelp(I) = "-"
                Next
                _aWerte = New ArrayList
                _aWerte.Add(_cHelp)
            End If

        End Sub
        Private Sub SaveToParent()
            _Parent.Dirty = True
            _aWerte(0) = _cHelp

            _Parent.Cfg_Table_Create(Name.Basis, _cHelp.Count)
            _Parent.WriteXmlArray(Name.Basis, _aWerte)
        End Sub
        Public Property _Parent As myCfgCls
        Public Property _Dirty As Boolean = False
#Region "Variablen"


        ''' <summary>
        ''' IDW, IAM, IAM_S, IPT and IPT_S are plain text slots 0 to 4, returned and stored
        ''' verbatim.
        ''' </summary>
        Public Property IDW As String
            Get
                Return _cHelp(eCnv.IDW)
            End Get
            Set(value As String)
                _cHelp(eCnv.IDW) = value
                SaveToParent()
            End Set
        End Property

        Public Property IAM As String
            Get
                Return _cHelp(eCnv.IAM)
            End Get
            Set(value As String)
                _cHelp(eCnv.IAM) = value
                SaveToParent()
            End Set
        End Property
        Public Property IAM_S As String
            Get
                Return _cHelp(eCnv.IAMS)
            End Get
            Set(value As String)
                _cHelp(eCnv.IAMS) = value
                SaveToParent()
            End Set
        End Property


        Public Property IPT As String
            Get
                Return _cHelp(eCnv.IPT)
            End Get
            Set(value As String)
                _cHelp(eCnv.IPT) = value
                SaveToParent()
            End Set
        End Property
        Public Property IPT_S As String
            Get
                Return _cHelp(eCnv.IPTS)
            End Get
            Set(value As String)
                _cHelp(eCnv.IPTS) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Get uses ReadXmlArray2 while Set uses WriteXmlArray. SaveToParent is not involved, so
        ''' the setter marks the parent dirty itself before writing.
        ''' </summary>
        Public Property Border As ArrayList
            Get
                Return _Parent.ReadXmlArray2(Name.Border)
            End Get
            Set(ByVal value As ArrayList)
                _Parent.Dirty = True
                _Parent.WriteXmlArray(Name.Border, value)
            End Set
        End Property
        Public Property Title As ArrayList
            Get
                Return _Parent.ReadXmlArray2(Name.Title)
            End Get
            Set(ByVal value As ArrayList)
                _Parent.Dirty = True
                _Parent.WriteXmlArray(Name.Title, value)
            End Set
        End Property

        ''' <summary>
        ''' ExChange and ExLayer use ReadXmlArray for reading, unlike Border and Title, and write
        ''' their whole table on each assignment.
        ''' </summary>
        Public Property ExChange As ArrayList
            Get
                Return _Parent.ReadXmlArray(Name.ExChange)
            End Get
            Set(ByVal value As ArrayList)
                _Parent.Dirty = True
                _Parent.WriteXmlArray(Name.ExChange, value)
            End Set
        End Property
        Public Property ExLayer As ArrayList
            Get
                Return _Parent.ReadXmlArray(Name.ExLayer)
            End Get
            Set(ByVal value As ArrayList)
                _Parent.Dirty = True
                _Parent.WriteXmlArray(Name.ExLayer, value)
            End Set
        End Property
        ''' <summary>
        ''' Slot 7 follows the "0"-is-false rule, so a fresh configuration reads Komplex as True.
        ''' </summary>
        Public Property Komplex As Boolean
            Get
                If _cHelp(eCnv.Komplex) = "0" Then Return False
                Return True
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eCnv.Komplex) = "1"
                Else
                    _cHelp(eCnv.Komplex) = "0"
                End If
                SaveToParent()
            End Set
        End Property


#End Region

    End Class


    ''' <summary>
    ''' Holds job-process settings: feature flags, export roots, list targets, document-management,
    ''' mail fields and per-format ini entries. It also offers extension-based rule lookups read
    ''' from the JOB_REGELN table.
    ''' </summary>
    Public Class myJobCfgCls

#Region "Declarations"

        ''' <summary>
        ''' Regeln is read by the Ext_ lookups. The Ini names repeat as string literals in the ini
        ''' properties below, so a renamed key must be changed in both places.
        ''' </summary>
        Public Structure Name
            Public Const Basis As String = "JOB_BASIS"
            Public Const Regeln As String = "JOB_REGELN"

            Public Const StpIni As String = "JOB_INI_STP"
            Public Const StlIni As String = "JOB_INI_STL"
            Public Const DxfIni As String = "JOB_INI_DXF"
            Public Const DwfIni As String = "JOB_INI_DWF"
            Public Const DwfxIni As String = "JOB_INI_DWFX"
            Public Const DwgIni As String = "JOB_INI_DWG"
            Public Const SatIni As String = "JOB_INI_SAT"
            Public Const IgsIni As String = "JOB_INI_JOB"
            Public Const Pdf3DIni As String = "JOB_INI_PDF3D"
            Public Const PdfIni As String = "JOB_INI_PDF"

        End Structure


        ''' <summary>
        ''' Konfiguration für Job Prozess
        ''' </summary>
        Public Enum eJob
            ''' <summary>
            ''' Slot indexes into _cHelp, grouped by topic and not in numeric order. The largest
            ''' value, 56, still fits the 61-slot fresh row.
            ''' </summary>
            Inv_ExportRoot = 10
            ActiveInventor = 11
            ActiveAutoCAD = 12
            Acad_ExportRoot = 13

            ActiveOffice = 1
            BOM2XLS = 21
            BOM2KAT = 22
            BOM2LIFE = 23
            BOM2RELEASE = 24
            BOM2WORK = 25
            ActiveBom = 26
            BOM2EXT = 55
            BOM2XLSKAT = 56

            EDM_ROOT = 28
            EDM_ERP_NAME = 29
            EDM_ZIP_NAME = 30
            EDM_FOLDER_AB = 31
            EDM_FOLDER_LEN = 32
            EDM_EXT = 38
            EDM_ATTEXT = 33
            EDM_STAMP = 34
            EDM_FOLDER_SUB = 35
            AktivErp = 36
            EDM_ZIP = 37

            MailSrv = 40
            MAIL_SRV_PRT = 41
            MAIL_SRV_USR = 42
            MAIL_SRV_PWD = 43
            MAIL_FROM = 44
            MAIL_TO_1 = 45
            MAIL_TO_2 = 46
            AktivMail = 47
            MAIL_TXT_ERP_1 = 50
            MAIL_TXT_ERP_2 = 51
            MAIL_TXT_JOB_1 = 52
            MAIL_TXT_JOB_2 = 53

        End Enum

#End Region
        Private ReadOnly _aWerte As ArrayList
        Private ReadOnly _cHelp(60) As String

        ''' <summary>
        ''' Same loading rule as the other classes with "-" defaults. Because the flags here compare
        ''' against "True", every flag reads False on a fresh row.
        ''' </summary>
        Public Sub New(ByVal oParent As myCfgCls)
            _Parent = oParent
            If _Parent.Cfg_Table_Chk(Name.Basis) Then
                _aWerte = _Parent.ReadXmlArray(Name.Basis)
                _cHelp = _aWerte(0)
            Else
                For I As Long = 0 To _cHelp.Count - 1
                    _cHelp(I) = "-"
                Next
                _aWerte = New ArrayList
                _aWerte.Add(_cHelp)
            End If

        End Sub
        ''' <summary>
        ''' Same write-back sequence as in the other classes: mark the parent dirty, reset row 0,
        ''' pass the name and length, then write the list.
        ''' </summary>
        Private Sub SaveToParent()
            _Parent.Dirty = True
            _aWerte(0) = _cHelp

            _Parent.Cfg_Table_Create(Name.Basis, _cHelp.Count)
            _Parent.WriteXmlArray(Name.Basis, _aWerte)
        End Sub
        ''' <summary>
        ''' The auto-property named Parent gets a backing field called _Parent, and that field is
        ''' what the rest of this class uses. Renaming the property therefore also renames the field
        ''' that the code below refers to.
        ''' </summary>
        Public Property Parent As myCfgCls
        Public Property _Dirty As Boolean = False
#Region "Variablen"
        ''' <summary>
        ''' Default indexer, so job("ipt") reads like this property. Each row of JOB_REGELN is a
        ''' string array: column 0 holds the extension, column 1 the export list, and column 2 the
        ''' status list.
        ''' </summary>
        Default Public ReadOnly Property [Ext_Status](ByVal cExt As String) As List(Of String)
            Get
                Dim myResult As List(Of String) = Nothing
                Dim aItems As ArrayList = _Parent.ReadXmlArray4(Name.Regeln)
                Dim aListe As Object() = aItems.ToArray
                For Each oItem In aListe
                    Dim aSplit As String() = oItem
                    ' Only the argument is lowercased. Column 0 must already be stored in lower
                    ' case, or the row never matches.
                    If cExt.ToLower() = aSplit(0) Then
                        ' Trim applies to the whole cell only. For example, "a; b " yields "a" and
                        ' " b", and an empty cell yields a one-item list holding "".
                        Dim newSplit As String() = CStr(aSplit(2)).Trim.Split(";")
                        myResult = newSplit.ToList
                    End If
                Next
                ' The loop does not stop at a match, so when extensions repeat the last matching
                ' row wins. If nothing matches, the result is Nothing, not an empty list.
                Return myResult
            End Get
        End Property
        ''' <summary>
        ''' Same lookup as Ext_Status, but it splits column 1 instead of column 2.
        ''' </summary>
        Public ReadOnly Property [Ext_Export](ByVal cExt As String) As List(Of String)
            Get
                Dim myResult As List(Of String) = Nothing
                Dim aItems As ArrayList = _Parent.ReadXmlArray4(Name.Regeln)
                Dim aListe As Object() = aItems.ToArray
                For Each oItem In aListe
                    Dim aSplit As String() = oItem
                    If cExt.ToLower() = aSplit(0) Then
                        Dim newSplit As String() = CStr(aSplit(1)).Trim.Split(";")
                        myResult = newSplit.ToList
                    End If
                Next
                Return myResult
            End Get

        End Property

        ''' <summary>
        ''' Stored as the text "True" or "False". Any other content, including "-", reads False.
        ''' </summary>
        Public Property ActiveInventor As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.ActiveInventor) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.ActiveInventor) = "True"
                Else
                    _cHelp(eJob.ActiveInventor) = "False"
                End If
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' Inv_ExportRoot and Acad_ExportRoot are raw path text in slots 10 and 13, with no
        ''' validation.
        ''' </summary>
        Public Property Inv_ExportRoot As String
            Get
                Return _cHelp(eJob.Inv_ExportRoot)
            End Get
            Set(value As String)
                _cHelp(eJob.Inv_ExportRoot) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' The ini properties bypass _cHelp. Get asks the parent for the entry under the literal
        ''' key, and Set hands the value to Ini_Import; neither calls SaveToParent or sets Dirty
        ''' here.
        ''' </summary>
        Public Property DxfIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_DXF")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_DXF", value)
            End Set
        End Property
        Public Property DwfIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_DWF")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_DWF", value)
            End Set
        End Property
        Public Property DwfxIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_DWFX")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_DWFX", value)
            End Set
        End Property
        Public Property DwgIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_DWG")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_DWG", value)
            End Set
        End Property

        Public Property StpIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_STP")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_STP", value)
            End Set
        End Property
        Public Property StlIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_STL")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_STL", value)
            End Set
        End Property

        Public Property SatIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_SAT")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_SAT", value)
            End Set
        End Property
        ''' <summary>
        ''' The key literal "JOB_INI_JOB" matches Name.IgsIni as declared.
        ''' </summary>
        Public Property IgsIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_JOB")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_JOB", value)
            End Set
        End Property

        Public Property PdfIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_PDF")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_PDF", value)
            End Set
        End Property
        Public Property Pdf3DIni As String
            Get
                Return _Parent.Ini_File("JOB_INI_PDF3D")
            End Get
            Set(value As String)
                _Parent.Ini_Import("JOB_INI_PDF3D", value)
            End Set
        End Property
        Public Property ActiveAutoCAD As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.ActiveAutoCAD) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.ActiveAutoCAD) = "True"
                Else
                    _cHelp(eJob.ActiveAutoCAD) = "False"
                End If
                SaveToParent()
            End Set
        End Property
        Public Property Acad_ExportRoot As String
            Get
                Return _cHelp(eJob.Acad_ExportRoot)
            End Get
            Set(value As String)
                _cHelp(eJob.Acad_ExportRoot) = value
                SaveToParent()
            End Set
        End Property

        Public Property ActiveOffice As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.ActiveOffice) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.ActiveOffice) = "True"
                Else
                    _cHelp(eJob.ActiveOffice) = "False"
                End If
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' BOM2XLS, BOM2EXT, BOM2XLSKAT, BOM2KAT, BOM2LIFE, BOM2RELEASE and BOM2WORK are verbatim
        ''' text slots. Each assignment rewrites the whole row.
        ''' </summary>
        Public Property BOM2XLS As String
            Get
                Return _cHelp(eJob.BOM2XLS)
            End Get
            Set(value As String)
                _cHelp(eJob.BOM2XLS) = value
                SaveToParent()
            End Set
        End Property
        Public Property BOM2EXT As String
            Get
                Return _cHelp(eJob.BOM2EXT)
            End Get
            Set(value As String)
                _cHelp(eJob.BOM2EXT) = value
                SaveToParent()
            End Set
        End Property
        Public Property BOM2XLSKAT As String
            Get
                Return _cHelp(eJob.BOM2XLSKAT)
            End Get
            Set(value As String)
                _cHelp(eJob.BOM2XLSKAT) = value
                SaveToParent()
            End Set
        End Property

        Public Property BOM2KAT As String
            Get
                Return _cHelp(eJob.BOM2KAT)
            End Get
            Set(value As String)
                _cHelp(eJob.BOM2KAT) = value
                SaveToParent()
            End Set
        End Property
        Public Property BOM2LIFE As String
            Get
                Return _cHelp(eJob.BOM2LIFE)
            End Get
            Set(value As String)
                _cHelp(eJob.BOM2LIFE) = value
                SaveToParent()
            End Set
        End Property

        Public Property BOM2RELEASE As String
            Get
                Return _cHelp(eJob.BOM2RELEASE)
            End Get
            Set(value As String)
                _cHelp(eJob.BOM2RELEASE) = value
                SaveToParent()
            End Set
        End Property

        Public Property BOM2WORK As String
            Get
                Return _cHelp(eJob.BOM2WORK)
            End Get
            Set(value As String)
                _cHelp(eJob.BOM2WORK) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' The property name differs from its slot. It reads and writes eJob.ActiveBom, slot 26.
        ''' </summary>
        Public Property ActiveBom2Xls As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.ActiveBom) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.ActiveBom) = "True"
                Else
                    _cHelp(eJob.ActiveBom) = "False"
                End If
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' EDM_* string properties map one to one onto equally named enum slots, 28 to 38.
        ''' </summary>
        Public Property EDM_ROOT As String
            Get
                Return _cHelp(eJob.EDM_ROOT)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_ROOT) = value
                SaveToParent()
            End Set
        End Property
        Public Property EDM_ERP_NAME As String
            Get
                Return _cHelp(eJob.EDM_ERP_NAME)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_ERP_NAME) = value
                SaveToParent()
            End Set
        End Property
        Public Property EDM_ZIP_NAME As String
            Get
                Return _cHelp(eJob.EDM_ZIP_NAME)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_ZIP_NAME) = value
                SaveToParent()
            End Set
        End Property
        Public Property EDM_FOLDER_AB As String
            Get
                Return _cHelp(eJob.EDM_FOLDER_AB)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_FOLDER_AB) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' Kept as text. Any numeric use must parse it, and a fresh row holds "-".
        ''' </summary>
        Public Property EDM_FOLDER_LEN As String
            Get
                Return _cHelp(eJob.EDM_FOLDER_LEN)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_FOLDER_LEN) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' "True"/"False" flag in slot 35, so a fresh row reads False.
        ''' </summary>
        Public Property EDM_FOLDER_SUB As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.EDM_FOLDER_SUB) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.EDM_FOLDER_SUB) = "True"
                Else
                    _cHelp(eJob.EDM_FOLDER_SUB) = "False"
                End If
                SaveToParent()
            End Set
        End Property
        Public Property EDM_ATTEXT As String
            Get
                Return _cHelp(eJob.EDM_ATTEXT)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_ATTEXT) = value
                SaveToParent()
            End Set
        End Property

        Public Property EDM_EXT As String
            Get
                Return _cHelp(eJob.EDM_EXT)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_EXT) = value
                SaveToParent()
            End Set
        End Property

        Public Property EDM_STAMP As String
            Get
                Return _cHelp(eJob.EDM_STAMP)
            End Get
            Set(value As String)
                _cHelp(eJob.EDM_STAMP) = value
                SaveToParent()
            End Set
        End Property
        Public Property AktivErp As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.AktivErp) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.AktivErp) = "True"
                Else
                    _cHelp(eJob.AktivErp) = "False"
                End If
                SaveToParent()
            End Set
        End Property

        Public Property EDM_ZIP As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.EDM_ZIP) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.EDM_ZIP) = "True"
                Else
                    _cHelp(eJob.EDM_ZIP) = "False"
                End If
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' The property is spelled ActivMail, but the slot is eJob.AktivMail, 47.
        ''' </summary>
        Public Property ActivMail As Boolean
            Get
                Dim result As Boolean = False
                If _cHelp(eJob.AktivMail) = "True" Then result = True
                Return result
            End Get
            Set(value As Boolean)
                If value Then
                    _cHelp(eJob.AktivMail) = "True"
                Else
                    _cHelp(eJob.AktivMail) = "False"
                End If
                SaveToParent()
            End Set
        End Property
        Public Property Mail_Srv As String
            Get
                Return _cHelp(eJob.MailSrv)
            End Get
            Set(value As String)
                _cHelp(eJob.MailSrv) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' The port is held as text, like every slot, and is not parsed here.
        ''' </summary>
        Public Property Mail_Port As String
            Get
                Return _cHelp(eJob.MAIL_SRV_PRT)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_SRV_PRT) = value
                SaveToParent()
            End Set
        End Property
        Public Property Mail_To1 As String
            Get
                Return _cHelp(eJob.MAIL_TO_1)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_TO_1) = value
                SaveToParent()
            End Set
        End Property
        Public Property Mail_To2 As String
            Get
                Return _cHelp(eJob.MAIL_TO_2)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_TO_2) = value
                SaveToParent()
            End Set
        End Property

        Public Property Mail_From As String
            Get
                Return _cHelp(eJob.MAIL_FROM)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_FROM) = value
                SaveToParent()
            End Set
        End Property

        Public Property Mail_SrvUsr As String
            Get
                Return _cHelp(eJob.MAIL_SRV_USR)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_SRV_USR) = value
                SaveToParent()
            End Set
        End Property

        Public Property Mail_SrvPwd As String
            Get
                Return _cHelp(eJob.MAIL_SRV_PWD)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_SRV_PWD) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' The four mail text properties use slots 50 to 53 and return the stored text unchanged.
        ''' </summary>
        Public Property Mail_Erp1 As String
            Get
                Return _cHelp(eJob.MAIL_TXT_ERP_1)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_TXT_ERP_1) = value
                SaveToParent()
            End Set
        End Property
        Public Property Mail_Erp2 As String
            Get
                Return _cHelp(eJob.MAIL_TXT_ERP_2)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_TXT_ERP_2) = value
                SaveToParent()
            End Set
        End Property
        Public Property Mail_Job1 As String
            Get
                Return _cHelp(eJob.MAIL_TXT_JOB_1)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_TXT_JOB_1) = value
                SaveToParent()
            End Set
        End Property
        Public Property Mail_Job2 As String
            Get
                Return _cHelp(eJob.MAIL_TXT_JOB_2)
            End Get
            Set(value As String)
                _cHelp(eJob.MAIL_TXT_JOB_2) = value
                SaveToParent()
            End Set
        End Property
#End Region

    End Class

    ''' <summary>
    ''' Holds library settings. Empty slots fall back to built-in SQL, paths and expression texts.
    ''' </summary>
    Public Class myBiBoCfgCls


#Region "Declarations"

        ''' <summary>
        ''' Only Basis is referenced within this class.
        ''' </summary>
        Public Structure Name
            Public Const Basis As String = "IPARTS_BASIS"
            Public Const Edit As String = "IPARTS_EDT"
            Public Const PropsToRead As String = "IPARTS_VAR"
            Public Const PropsHeader As String = "IPARTS_INV"
        End Structure

        ''' <summary>
        ''' Konfiguration und Parameter  für Bibliothek
        ''' </summary>
        Private Enum eBibo
            ''' <summary>
            ''' Private slot map. Slots 3, 4 and 7 are not mapped to any property here.
            ''' </summary>
            Version = 0

            BiboRoot = 1
            Thumbnail = 2
            SelectInv = 5
            SearchSQL = 6
            BibliotheksPfad = 8
            SelectEdt = 9
            DefNormPfad = 10
            DefNormName = 11
            DefNormKopf = 12
            DefCustomPfad = 13
            DefCustomName = 14
            DefCustomKopf = 15
            DefBiboKopf = 16
        End Enum
#End Region

        Private ReadOnly _aWerte As ArrayList
        Private ReadOnly _cHelp(60) As String

        ''' <summary>
        ''' If there is no Basis table, slots hold "", so the getters below return their built-in
        ''' defaults.
        ''' </summary>
        Public Sub New(ByVal oParent As myCfgCls)
            _Parent = oParent
            If _Parent.Cfg_Table_Chk(Name.Basis) Then
                _aWerte = _Parent.ReadXmlArray(Name.Basis)
                _cHelp = _aWerte(0)
            Else
                For I As Long = 0 To _cHelp.Count - 1
                    ' "" rather than "-" matters here: the getters test Length = 0 to pick their
                    ' default, and "-" would be returned as a real value.
                    _cHelp(I) = ""
                Next
                _aWerte = New ArrayList
                _aWerte.Add(_cHelp)
            End If

        End Sub


        ''' <summary>
        ''' Same sequence as in the other classes. Each setter call rewrites the whole IPARTS_BASIS
        ''' row.
        ''' </summary>
        Private Sub SaveToParent()
            _Parent.Dirty = True
            _aWerte(0) = _cHelp
            _Parent.Cfg_Table_Create(Name.Basis, _cHelp.Count)
            _Parent.WriteXmlArray(Name.Basis, _aWerte)
        End Sub

        Public Property _Parent As myCfgCls
        Public Property _Dirty As Boolean = False

#Region "Variable"


        ''' <summary>
        ''' The only slot property here without a fallback; a fresh row returns "".
        ''' </summary>
        Public Property BiboRoot As String
            Get
                Return _cHelp(eBibo.BiboRoot)
            End Get
            Set(value As String)
                _cHelp(eBibo.BiboRoot) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' Empty text yields the built-in SELECT. Storing "" through the setter therefore brings
        ''' the default back on the next read.
        ''' </summary>
        Public Property SelectInv As String
            Get
                If _cHelp(eBibo.SelectInv).Length = 0 Then
                    Return "SELECT ID, MUTTER_NAME, MUTTER_PFAD, MUTTER_DATE, TOCHTER_PFAD, TOCHTER_NAME, KOPF, IMG1, IMG2, ART, COL01, COL02, COL03  FROM DOCUMENT"
                Else
                    Return _cHelp(eBibo.SelectInv)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.SelectInv) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' The default "200" is returned as text; callers convert it themselves.
        ''' </summary>
        Public Property Thumbnail As String
            Get
                If _cHelp(eBibo.Thumbnail).Length = 0 Then
                    Return "200"
                Else
                    Return _cHelp(eBibo.Thumbnail)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.Thumbnail) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' The default is a WHERE fragment that tests the token #SUCHE# with like '%...%' against
        ''' COL01, COL02 and COL03.
        ''' </summary>
        Public Property SearchInv As String
            Get
                If _cHelp(eBibo.SearchSQL).Length = 0 Then
                    Return "COL01 like '%#SUCHE#%'  OR COL02 like '%#SUCHE#%' OR COL03 like '%#SUCHE#%' "
                Else
                    Return _cHelp(eBibo.SearchSQL)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.SearchSQL) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Falls back to a fixed XML path under c:\Temp when the slot is empty.
        ''' </summary>
        Public Property BibliotheksPfad As String
            Get
                If _cHelp(eBibo.BibliotheksPfad).Length = 0 Then
                    Return "c:\Temp\SpeedUp.Bib0.xml"
                Else
                    Return _cHelp(eBibo.BibliotheksPfad)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.BibliotheksPfad) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Differs from SelectInv in column order and adds COL04 to COL09.
        ''' </summary>
        Public Property SelectEdt As String
            Get
                If _cHelp(eBibo.SelectEdt).Length = 0 Then
                    Return "SELECT ID, IMG1,MUTTER_NAME, MUTTER_PFAD, MUTTER_DATE, TOCHTER_PFAD, TOCHTER_NAME, KOPF,  IMG2, ART, COL01, COL02, COL03, COL04, COL05, COL06, COL07, COL08, COL09 FROM DOCUMENT"
                Else
                    Return _cHelp(eBibo.SelectEdt)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.SelectEdt) = value
                SaveToParent()
            End Set
        End Property

#Region "Parameterbezeichnung"
        ''' <summary>
        ''' Naming defaults: each returns its fixed text only while the slot is empty.
        ''' </summary>
        Public Property DefNormPfad As String
            Get
                If _cHelp(eBibo.DefNormPfad).Length = 0 Then
                    Return "variante_pfad"
                Else
                    Return _cHelp(eBibo.DefNormPfad)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.DefNormPfad) = value
                SaveToParent()
            End Set
        End Property
        Public Property DefNormName As String
            Get
                If _cHelp(eBibo.DefNormName).Length = 0 Then
                    Return "variante_norm"
                Else
                    Return _cHelp(eBibo.DefNormName)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.DefNormName) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' DefNormKopf and DefBiboKopf share the same default text but live in separate slots, 12
        ''' and 16.
        ''' </summary>
        Public Property DefNormKopf As String
            Get
                If _cHelp(eBibo.DefNormKopf).Length = 0 Then
                    Return "GetProperty(""Bauteilnummer"") "
                Else
                    Return _cHelp(eBibo.DefNormKopf)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.DefNormKopf) = value
                SaveToParent()
            End Set
        End Property

        Public Property DefBiboKopf As String
            Get
                If _cHelp(eBibo.DefBiboKopf).Length = 0 Then
                    Return "GetProperty(""Bauteilnummer"") "
                Else
                    Return _cHelp(eBibo.DefBiboKopf)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.DefBiboKopf) = value
                SaveToParent()
            End Set
        End Property


        ''' <summary>
        ''' The default is expression text with embedded quotes, stored and returned verbatim; this
        ''' class does not evaluate it.
        ''' </summary>
        Public Property DefCustomPfad As String
            Get
                If _cHelp(eBibo.DefCustomPfad).Length = 0 Then
                    Return "iam_pfad + ""\"" + iam_name + ""_hz"""
                Else
                    Return _cHelp(eBibo.DefCustomPfad)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.DefCustomPfad) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' Built from GetProperty, GetParameter, pc() and unique as plain text. Doubled quotes in
        ''' the literal become single quotes in the returned string.
        ''' </summary>
        Public Property DefCustomName As String
            Get
                If _cHelp(eBibo.DefCustomName).Length = 0 Then
                    Return "GetProperty(""Bauteilnummer"") + ""_"" + GetParameter(""LANG"") + pc() + unique + "".ipt"""
                Else
                    Return _cHelp(eBibo.DefCustomName)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.DefCustomName) = value
                SaveToParent()
            End Set
        End Property
        ''' <summary>
        ''' Same empty-slot fallback, for slot 15.
        ''' </summary>
        Public Property DefCustomKopf As String
            Get
                If _cHelp(eBibo.DefCustomKopf).Length = 0 Then
                    Return "GetProperty(""Bauteilnummer"") + "" - "" + GetParameter(""LANG"") "
                Else
                    Return _cHelp(eBibo.DefCustomKopf)
                End If
            End Get
            Set(value As String)
                _cHelp(eBibo.DefCustomKopf) = value
                SaveToParent()
            End Set
        End Property
#End Region

#End Region

    End Class

End Namespace
