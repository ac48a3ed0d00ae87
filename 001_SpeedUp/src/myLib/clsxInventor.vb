' Three settings wrappers sit over a shared myCfgCls parent, and each keeps its own table in the
' parent's XML-backed store. myInvCfgCls and myVwrCfgCls each hold one row of string slots (61 and
' 71 on a fresh row), addressed by enum positions. Their setters change a slot and then call
' SaveToParent, which marks the parent dirty and writes the whole row back. myVltCfgCls keeps
' key/value pairs in a dictionary instead, and rewrites its full table as two-column rows on each
' change. Only the myVltCfgCls constructor calls the parent's save; every other setter just raises
' the parent's Dirty flag.
Imports System.IO
Imports System.Collections
Imports Ionic.Zip
Imports SpeedUp.myLib

Namespace myLib
#Region "Class: myInvCfgCls"
    ''' <summary>
    ''' Holds the INV_BASIS row of flags and strings, plus two command-list tables and four ini
    ''' entries that are handed straight to the parent. Every boolean or string setter persists the
    ''' entire row, not just the slot it changed.
    ''' </summary>
    Public Class myInvCfgCls

#Region "Names"

#Region "Basis"
        ''' <summary>
        ''' Keys passed to the parent. Basis names the slot-row table, and the two command names are
        ''' separate tables. The four ini names are only used as keys for Ini_File and Ini_Import;
        ''' this class never reads or writes them as tables.
        ''' </summary>
        Public Structure Name
            Public Const Basis As String = "INV_BASIS"
            Public Const DxfIni = "INV_INI_DXF"
            Public Const StpIni = "INV_INI_STP"
            Public Const PdfIni = "INV_INI_PDF"
            Public Const Pdf3DIni = "INV_INI_PDF3D"

            Public Const DisableCommands As String = "INV_DIS_COMMAND"
            Public Const DisAllCommands As String = "INV_DIS_ALL_CMD"
        End Structure
#End Region

#End Region

#Region "Disable Cmd DB Column"
        ''' <summary>
        ''' Column positions within a DisAllCommands row. There are five of them (0 to 4), matching
        ''' the column count 5 that DisAllCmdList passes to Cfg_Table_Create.
        ''' </summary>
        Public Structure DisDbCol
            Public Const SelectRow = 0
            Public Const DisplayName As Integer = 1
            Public Const Description As Integer = 2
            Public Const InternalName As Integer = 3
            Public Const ToolTip As Integer = 4
        End Structure
#End Region

#Region "Enum"

#Region "INV Settings"

        ''' <summary>
        ''' Zero-based positions in the _cHelp row. Positions with no member here are still carried
        ''' along and written back unchanged, because SaveToParent always saves the whole array.
        ''' </summary>
        Private Enum eInv As Integer
            PdfMode = 0         '1             Modus PDF ?
            PdfIam = 3          '4             IAM  StartDokument  (.iam)
            PdfIdw = 4          '5             IDW  StartDokument  (.idw)
            VltMode = 6         '7             Vault-Modus ist aktiv
            IPartMode = 7       '8             Erzeugung von iFeatures
            CnvMode = 10        '11            Konvertierung IDW
            'Windchill-Suche
            SavMode = 14        '15            Gesamtdokumentation
            SavNam = 15         '16            sav-file Name
            PrtMode = 17        '18            Drucken
            PrtNam = 18         '19            Printer Name
            ScaMode = 20        '21            Scaneinstellung - Farbe
            ScaNam = 21         '22             Automatische Skalierung
            Vis_Disa = 23       '24            Visibility Disable Button
            Vis_Konv = 24       '25            Visibility Konvertierung
            Vis_Lang = 25       '25            Visibility Language
            DisMode = 30        '31            Modus Disabelierung
            DisCmdDel = 31      '32            Disabelierung löschen
            'Tango Suche
            FrmMode = 40        '41            Formen
            FrmDll = 41         '42             DLL-Formen
        End Enum

#End Region

#End Region

        ''' <summary>
        ''' Row list of the INV_BASIS table. Only item 0 is used, and after SaveToParent it is the
        ''' same array as _cHelp.
        ''' </summary>
        Private ReadOnly _aWerte As ArrayList
        ''' <summary>
        ''' ReDim gives 61 strings (indices 0 to 60). When a stored table exists, this is replaced
        ''' by the stored row, so its length is whatever was saved.
        ''' </summary>
        Private ReadOnly _cHelp() As String  '61
        Public Property _Parent As myCfgCls
        ''' <summary>
        ''' Never set by the shown code. The setters mark _Parent.Dirty instead.
        ''' </summary>
        Public Property _Dirty As Boolean = False
        ''' <summary>
        ''' Backing flag for DisDeleteDB. It is kept only in memory and starts False on each new
        ''' instance.
        ''' </summary>
        Private lDeleteDB As Boolean = False

        ''' <summary>
        ''' ReDim must run first so the default path has 61 slots to fill. Example: on a parent
        ''' without INV_BASIS, every slot becomes "-" and nothing is written until the first setter
        ''' calls SaveToParent.
        ''' </summary>
        Public Sub New(ByVal oParent As myCfgCls)
            _Parent = oParent
            ReDim _cHelp(60)

            If _Parent.Cfg_Table_Chk(Name.Basis) Then
                _aWerte = _Parent.ReadXmlArray(Name.Basis)
                ' Expects at least one stored row whose first item is a string array. With an
                ' empty table, Item(0) throws.
                _cHelp = _aWerte.Item(0)
            Else
                ' "-" is the unset marker. The Val-based getters read it as 0, and so as False.
                For index As Integer = 0 To _cHelp.Count - 1
                    _cHelp(index) = "-"
                Next
                _aWerte = New ArrayList
                _aWerte.Add(_cHelp)
            End If
        End Sub

        ''' <summary>
        ''' Puts the current array back as row 0, then calls Cfg_Table_Create with the slot count
        ''' before writing. That keeps the default path working, where the table did not exist when
        ''' the object was built. Example: a fresh row passes 61.
        ''' </summary>
        Private Sub SaveToParent()
            _Parent.Dirty = True
            _aWerte.Item(0) = _cHelp
            _Parent.Cfg_Table_Create(Name.Basis, _cHelp.Count)
            _Parent.WriteXmlArray(Name.Basis, _aWerte)
        End Sub

        Public Property DisVisibel() As Boolean
            Get
                Try
                    ' Val parses a leading number. "1" gives True, while "-" and "True" both give
                    ' 0 and so False. The Catch turns a stored row too short for this index into
                    ' False.
                    Return Val(_cHelp(eInv.Vis_Disa)) <> 0
                Catch
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                ' The setters only ever write "1" or "0". That keeps the Val-based getters and the
                ' CBool-based getters consistent for values this class writes itself.
                If value = True Then
                    _cHelp(eInv.Vis_Disa) = "1"
                Else
                    _cHelp(eInv.Vis_Disa) = "0"
                End If
                SaveToParent()
            End Set
        End Property

#Region "Settings"

#Region "INV_BASIS"

#Region "PDF Engine"

        'DocumentsRibbonGalleryExportPDF
        Public Property PdfMode As Boolean
            Get
                Try
                    ' Unlike the Val-based getters, CBool accepts "True" as well as "1". The
                    ' default "-" throws InvalidCastException, which is caught and returns False.
                    Return CBool(_cHelp(eInv.PdfMode))
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(qvalue As Boolean)
                If qvalue = True Then
                    _cHelp(eInv.PdfMode) = "1"
                Else
                    _cHelp(eInv.PdfMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        'IAM
        Public Property PdfIAM() As Boolean
            Get
                Try
                    ' Same CBool reading as PdfMode, applied to slot 3.
                    Return CBool(_cHelp(eInv.PdfIam))
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.PdfIam) = "1"
                Else
                    _cHelp(eInv.PdfIam) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        'IDW
        Public Property PdfIDW() As Boolean
            Get
                Try
                    Return CBool(_cHelp(eInv.PdfIdw))
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.PdfIdw) = "1"
                Else
                    _cHelp(eInv.PdfIdw) = "0"
                End If
                SaveToParent()
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Slot 6. The Val reading means stored text such as "True" counts as off.
        ''' </summary>
        Public Property VltMode As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.VltMode)) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(qvalue As Boolean)
                If qvalue = True Then
                    _cHelp(eInv.VltMode) = "1"
                Else
                    _cHelp(eInv.VltMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        Public Property iPartMode() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.IPartMode)) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.IPartMode) = "1"
                Else
                    _cHelp(eInv.IPartMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        Public Property CnvVisibel() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.Vis_Konv)) <> 0
                Catch
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.Vis_Konv) = "1"
                Else
                    _cHelp(eInv.Vis_Konv) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Slot 10 holds the mode. Whether it is shown on screen is the separate slot 24 behind
        ''' CnvVisibel.
        ''' </summary>
        Public Property CnvMode() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.CnvMode)) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.CnvMode) = "1"
                Else
                    _cHelp(eInv.CnvMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

#Region "Windchill"

        ''' <summary>
        ''' Slot 14 is the on/off flag. The name it pairs with sits in the next slot, 15, behind
        ''' SavNam.
        ''' </summary>
        Public Property SavMode() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.SavMode)) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.SavMode) = "1"
                Else
                    _cHelp(eInv.SavMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Raw string access with no Try, so the stored row must reach index 15. A fresh row
        ''' returns "-", not an empty string.
        ''' </summary>
        Public Property SavNam() As String
            Get
                Return _cHelp(eInv.SavNam)
            End Get
            Set(value As String)
                _cHelp(eInv.SavNam) = value
                SaveToParent()
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Slot 17 is the print flag. The printer name is kept separately in slot 18.
        ''' </summary>
        Public Property PrtMode() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.PrtMode)) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.PrtMode) = "1"
                Else
                    _cHelp(eInv.PrtMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Like SavNam, this reads the slot directly, and a fresh row gives "-".
        ''' </summary>
        Public Property PrtNam() As String
            Get
                Return _cHelp(eInv.PrtNam)
            End Get
            Set(value As String)
                _cHelp(eInv.PrtNam) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Slot 20. The paired text value lives in slot 21 behind ScaNam.
        ''' </summary>
        Public Property ScaMode() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.ScaMode)) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.ScaMode) = "1"
                Else
                    _cHelp(eInv.ScaMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        Public Property ScaNam() As String
            Get
                Return _cHelp(eInv.ScaNam)
            End Get
            Set(value As String)
                _cHelp(eInv.ScaNam) = value
                SaveToParent()
            End Set
        End Property

#Region "Tango"

        ''' <summary>
        ''' Slot 40 is the flag. The name for it is stored next door in slot 41 behind FrmDLLName.
        ''' </summary>
        Public Property FrmMode() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.FrmMode)) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.FrmMode) = "1"
                Else
                    _cHelp(eInv.FrmMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' The stored row must reach index 41, since there is no Try here. A value set here is
        ''' saved with the whole row like every other slot.
        ''' </summary>
        Public Property FrmDLLName() As String
            Get
                Return _cHelp(eInv.FrmDll)
            End Get
            Set(value As String)
                _cHelp(eInv.FrmDll) = value
                SaveToParent()
            End Set
        End Property
#End Region
        ''' <summary>
        ''' Slot 30. DisCmdDel in slot 31 and the in-memory DisDeleteDB are separate flags.
        ''' </summary>
        Public Property DisMode() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.DisMode)) <> 0
                Catch
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.DisMode) = "1"
                Else
                    _cHelp(eInv.DisMode) = "0"
                End If
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Bypasses _cHelp entirely. It reads with ReadXmlArray1 and writes straight to the
        ''' DisableCommands table, marking the parent dirty on write.
        ''' </summary>
        Public Property DisCmdList As ArrayList
            Get
                Return _Parent.ReadXmlArray1(Name.DisableCommands)
            End Get
            Set(value As ArrayList)
                _Parent.Dirty = True
                _Parent.WriteXmlArray(Name.DisableCommands, value)
            End Set
        End Property

        Public Property DisAllCmdList As ArrayList
            Get
                ' Creates the five-column table on first access, so even a plain read on a fresh
                ' parent leaves the table in place.
                If Not _Parent.Cfg_Table_Chk(Name.DisAllCommands) Then
                    _Parent.Cfg_Table_Create(Name.DisAllCommands, 5)
                End If
                Return _Parent.ReadXmlArray(Name.DisAllCommands)
            End Get
            Set(value As ArrayList)
                ' Same existence check as the getter, so a write never targets a table that has
                ' not been created.
                If Not _Parent.Cfg_Table_Chk(Name.DisAllCommands) Then
                    _Parent.Cfg_Table_Create(Name.DisAllCommands, 5)
                End If
                _Parent.Dirty = True
                _Parent.WriteXmlArray(Name.DisAllCommands, value)
            End Set
        End Property

        ''' <summary>
        ''' Not persisted. It is neither stored in _cHelp nor does it mark anything dirty, so its
        ''' value lasts only as long as this instance.
        ''' </summary>
        Public Property DisDeleteDB() As Boolean
            Get
                Return lDeleteDB
            End Get
            Set(value As Boolean)
                lDeleteDB = value
            End Set
        End Property

        ''' <summary>
        ''' Persisted counterpart in slot 31, saved with the row like the other flags.
        ''' </summary>
        Public Property DisCmdDel() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.DisCmdDel)) <> 0
                Catch
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.DisCmdDel) = "1"
                Else
                    _cHelp(eInv.DisCmdDel) = "0"
                End If
                SaveToParent()
            End Set
        End Property

#Region "Language"

        ''' <summary>
        ''' Slot 25, read and written like the other visibility flags.
        ''' </summary>
        Public Property LangVisibel() As Boolean
            Get
                Try
                    Return Val(_cHelp(eInv.Vis_Lang)) <> 0
                Catch
                    Return False
                End Try
            End Get
            Set(value As Boolean)
                If value = True Then
                    _cHelp(eInv.Vis_Lang) = "1"
                Else
                    _cHelp(eInv.Vis_Lang) = "0"
                End If
                SaveToParent()
            End Set
        End Property

#End Region

#End Region

#End Region

#Region "Import"

        ''' <summary>
        ''' Pure pass-through to the parent, keyed by the Name constants. The getter returns
        ''' whatever Ini_File gives for the key, and the setter hands the value to Ini_Import.
        ''' Nothing is kept in this class.
        ''' </summary>
        Public Property DxfIni() As String
            Get
                Return _Parent.Ini_File(Name.DxfIni)

            End Get
            Set(value As String)
                _Parent.Ini_Import(Name.DxfIni, value)
            End Set
        End Property

        ''' <summary>
        ''' Same pass-through as DxfIni, under the INV_INI_STP key.
        ''' </summary>
        Public Property StpIni() As String
            Get
                Return _Parent.Ini_File(Name.StpIni)

            End Get
            Set(value As String)
                _Parent.Ini_Import(Name.StpIni, value)
            End Set
        End Property

        ''' <summary>
        ''' Same pass-through, under the INV_INI_PDF key.
        ''' </summary>
        Public Property PdfIni() As String
            Get
                Return _Parent.Ini_File(Name.PdfIni)

            End Get
            Set(value As String)
                _Parent.Ini_Import(Name.PdfIni, value)
            End Set
        End Property

        ''' <summary>
        ''' Same pass-through, under the INV_INI_PDF3D key.
        ''' </summary>
        Public Property Pdf3DIni() As String
            Get
                Return _Parent.Ini_File(Name.Pdf3DIni)

            End Get
            Set(value As String)
                _Parent.Ini_Import(Name.Pdf3DIni, value)
            End Set
        End Property

#End Region

    End Class
#End Region

#Region "Class: myVwrCfgCls"
    ''' <summary>
    ''' Holds the VWR_BASIS row for the viewer side, using the same single-row slot pattern as
    ''' myInvCfgCls but with 71 slots. Only the Basis name is used by the shown code.
    ''' </summary>
    Public Class myVwrCfgCls

#Region "Names"
        Public Structure Name
            Public Const Basis = "VWR_BASIS"        'Basis
            Public Const CfgUser As String = "VWR_CFG_USER"
            Public Const Stamp As String = "VWR_STAMP"  'Stamp
            Public Const Korb1 As String = "VWR_KORB1"  'Suchkorb 1
            Public Const KorbMnu As String = "VWR_KORBMNU"  'Suchkorb
            Public Const Felder As String = "VWR_FELDER"
        End Structure

#End Region

#Region "Enum"

#Region "VWR Settings"

        ''' <summary>
        ''' Public zero-based positions in the _cHelp row. Vlt_Datei_0 to Vlt_Datei_9 take the
        ''' consecutive positions 41 to 50.
        ''' </summary>
        Public Enum eVwr As Integer
            ViewerVersion = 1
            Viewer_TimeOut = 28
            Vlt_Srv = 30
            Vlt_Db = 31
            Vlt_Usr = 32
            Vlt_Pwd = 33
            Viewer_Db_Srv = 34
            Viewer_Db_Db = 35
            Viewer_Db_Usr = 36
            Viewer_Db_Pwd = 37
            ViewerData_Root = 38
            Vlt_Datei = 40
            Vlt_Datei_0 = 41
            Vlt_Datei_1 = 42
            Vlt_Datei_2 = 43
            Vlt_Datei_3 = 44
            Vlt_Datei_4 = 45
            Vlt_Datei_5 = 46
            Vlt_Datei_6 = 47
            Vlt_Datei_7 = 48
            Vlt_Datei_8 = 49
            Vlt_Datei_9 = 50
            Vlt_SQL_Grid = 51
            Vlt_SQL_Search = 52
            Modus = 60
            Vwr_SRC_FILE = 61
            Active = 62
            Vwr_DwfExt = 63
        End Enum

#End Region

#End Region

        Private ReadOnly _aWerte As ArrayList
        ''' <summary>
        ''' 71 strings after ReDim(70), unless a stored row replaces it in the constructor.
        ''' </summary>
        Private ReadOnly _cHelp() As String  '71


        Public Property _Parent As myCfgCls
        Public Property _Dirty As Boolean = False

        ''' <summary>
        ''' Same two-path start as myInvCfgCls. An existing table supplies row 0; otherwise all 71
        ''' slots are set to "-" and nothing is written yet.
        ''' </summary>
        Public Sub New(ByVal oParent As myCfgCls)
            _Parent = oParent

            ReDim _cHelp(70)

            If _Parent.Cfg_Table_Chk(Name.Basis) Then
                _aWerte = _Parent.ReadXmlArray(Name.Basis)

                ' Takes the first stored row as the slot array. This needs at least one row in the
                ' table.
                _cHelp = _aWerte.Item(0)

            Else

                For index As Integer = 0 To _cHelp.Count - 1
                    _cHelp(index) = "-"
                Next
                _aWerte = New ArrayList
                _aWerte.Add(_cHelp)
            End If

        End Sub

        ''' <summary>
        ''' Writes the row back and calls Cfg_Table_Create with the current length (71 on a fresh
        ''' row) before WriteXmlArray. This way the first save also works when the table did not
        ''' exist yet.
        ''' </summary>
        Private Sub SaveToParent()
            _Parent.Dirty = True
            _aWerte.Item(0) = _cHelp
            _Parent.Cfg_Table_Create(Name.Basis, _cHelp.Count)
            _Parent.WriteXmlArray(Name.Basis, _aWerte)

        End Sub

        ''' <summary>
        ''' Has no setter, so this class only reports what was loaded. A fresh row gives "-".
        ''' </summary>
        Public ReadOnly Property ViewerVersion() As String
            Get
                Return _cHelp(eVwr.ViewerVersion)
            End Get
        End Property

        ''' <summary>
        ''' Plain string slots 30 to 33 and 34 to 38 are read as stored. Each setter saves the full
        ''' row.
        ''' </summary>
        Public Property Vlt_Srv As String
            Get
                Return _cHelp(eVwr.Vlt_Srv)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Srv) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Db As String
            Get
                Return _cHelp(eVwr.Vlt_Db)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Db) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Usr As String
            Get
                Return _cHelp(eVwr.Vlt_Usr)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Usr) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Pwd As String
            Get
                Return _cHelp(eVwr.Vlt_Pwd)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Pwd) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' The public name differs from the enum name: this reads and writes position 38,
        ''' ViewerData_Root.
        ''' </summary>
        Public Property Vwr_Root As String
            Get
                Return _cHelp(eVwr.ViewerData_Root)
            End Get
            Set(value As String)
                _cHelp(eVwr.ViewerData_Root) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vwr_Db_Srv As String
            Get
                Return _cHelp(eVwr.Viewer_Db_Srv)
            End Get
            Set(value As String)
                _cHelp(eVwr.Viewer_Db_Srv) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vwr_Db_Db As String
            Get
                Return _cHelp(eVwr.Viewer_Db_Db)
            End Get
            Set(value As String)
                _cHelp(eVwr.Viewer_Db_Db) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vwr_Db_Usr As String
            Get
                Return _cHelp(eVwr.Viewer_Db_Usr)
            End Get
            Set(value As String)
                _cHelp(eVwr.Viewer_Db_Usr) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vwr_Db_Pwd As String
            Get
                Return _cHelp(eVwr.Viewer_Db_Pwd)
            End Get
            Set(value As String)
                _cHelp(eVwr.Viewer_Db_Pwd) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vwr_DwfExt As String
            Get
                Return _cHelp(eVwr.Vwr_DwfExt)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vwr_DwfExt) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Position 40. The numbered variants that follow are separate positions from 41 on, not
        ''' sub-entries of this one.
        ''' </summary>
        Public Property Vlt_Datei As String
            Get
                Return _cHelp(eVwr.Vlt_Datei)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_0 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_0)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_0) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_1 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_1)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_1) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_2 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_2)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_2) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_3 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_3)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_3) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_4 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_4)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_4) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_5 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_5)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_5) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_6 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_6)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_6) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_7 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_7)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_7) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_8 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_8)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_8) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_Datei_9 As String
            Get
                Return _cHelp(eVwr.Vlt_Datei_9)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_Datei_9) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Positions 51 and 52 hold the two query strings as plain text.
        ''' </summary>
        Public Property Vlt_SQL_Grid As String
            Get
                Return _cHelp(eVwr.Vlt_SQL_Grid)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_SQL_Grid) = value
                SaveToParent()
            End Set
        End Property

        Public Property Vlt_SQL_Search As String
            Get
                Return _cHelp(eVwr.Vlt_SQL_Search)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vlt_SQL_Search) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Falls back to "10" only for a zero-length slot. Examples: "" returns "10", "30" returns
        ''' "30", and a fresh row returns "-" because the default fill is "-" rather than empty.
        ''' </summary>
        Public Property Vwr_TimeOut As String
            Get
                If _cHelp(eVwr.Viewer_TimeOut).Length = 0 Then
                    Return "10"
                Else
                    Return _cHelp(eVwr.Viewer_TimeOut)
                End If
            End Get
            Set(value As String)
                _cHelp(eVwr.Viewer_TimeOut) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' The public name differs from the enum name: this uses position 61, Vwr_SRC_FILE.
        ''' </summary>
        Public Property Vwr_OrgFile As String
            Get
                Return _cHelp(eVwr.Vwr_SRC_FILE)
            End Get
            Set(value As String)
                _cHelp(eVwr.Vwr_SRC_FILE) = value
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Matches the exact, case-sensitive text "True". "true", "1" or the default "-" all read
        ''' as False. The setter writes "True" or "False", so its own values round-trip.
        ''' </summary>
        Public Property Active As Boolean
            Get
                Dim lback As Boolean = False
                If (_cHelp(eVwr.Active) = "True") Then
                    lback = True
                End If
                Return lback
            End Get
            Set(value As Boolean)
                If (value = True) Then
                    _cHelp(eVwr.Active) = "True"
                Else
                    _cHelp(eVwr.Active) = "False"
                End If
                SaveToParent()
            End Set
        End Property


    End Class
#End Region

#Region "Class: myVltCfgCls"

    ''' <summary>
    ''' Holds Vault flags as key/value pairs in the VLT_BASE table. The constructor guarantees that
    ''' all four keys are present before any getter runs.
    ''' </summary>
    Public Class myVltCfgCls

#Region "Names"
        Public Structure Name
            ''' <summary>
            ''' VLT_BASE holds the key/value rows. VLT_FLACHELISTE is only read by the three FlListe
            ''' properties.
            ''' </summary>
            Public Const Basis = "VLT_BASE"        'Basis
            Public Const FlachListe As String = "VLT_FLACHELISTE"
        End Structure
#End Region

#Region "Angebot-Enum"

        ''' <summary>
        ''' Each member's ToString text, such as "JOBMENU", is used as the dictionary key and the
        ''' stored KEY value.
        ''' </summary>
        Public Enum eVlt As Integer
            JOBMENU = 0
            RENNAME = 1
            RENAME_REVERSE = 2
            REVISION_SYNC = 3
        End Enum

#End Region

        ''' <summary>
        ''' Scratch row list. SaveToParent clears and rebuilds it from _dHelp on every save.
        ''' </summary>
        Private ReadOnly _aWerte As New ArrayList
        ''' <summary>
        ''' Working copy of the table. Every getter reads from here, and the four flag keys are
        ''' always present after the constructor.
        ''' </summary>
        Private _dHelp As New Dictionary(Of String, String) ' Entspricht 1 VLT-Database
        ''' <summary>
        ''' The auto-implemented Parent property has the backing field _Parent, which the rest of
        ''' the class uses directly.
        ''' </summary>
        Public Property Parent As myCfgCls
        Public Property _Dirty As Boolean = False

        ''' <summary>
        ''' Existing table: the rows are loaded, and each missing flag key is added as "0" and saved
        ''' immediately. New table: the table and its KEY/VALUE columns are created before the
        ''' defaults are written.
        ''' </summary>
        Public Sub New(ByVal oParent As myCfgCls)
            _Parent = oParent
            If _Parent.Cfg_Table_Chk(Name.Basis) Then
                ' Each stored row supplies the key at item(0) and the value at item(1).
                _aWerte = _Parent.ReadXmlArray2(Name.Basis)

                For Each item In _aWerte
                    ' Dictionary.Add throws ArgumentException if the stored table holds the same
                    ' key twice.
                    _dHelp.Add(item(0), item(1))
                Next
                ' Each missing key triggers its own SaveToParent and save. Example: a table
                ' holding only JOBMENU leads to three writes and three saves.
                If Not _dHelp.ContainsKey(eVlt.JOBMENU.ToString) Then
                    _dHelp.Add(eVlt.JOBMENU.ToString, "0")
                    SaveToParent()
                    _Parent.save()
                End If
                If Not _dHelp.ContainsKey(eVlt.RENNAME.ToString) Then
                    _dHelp.Add(eVlt.RENNAME.ToString, "0")
                    SaveToParent()
                    _Parent.save()
                End If
                If Not _dHelp.ContainsKey(eVlt.RENAME_REVERSE.ToString) Then
                    _dHelp.Add(eVlt.RENAME_REVERSE.ToString, "0")
                    SaveToParent()
                    _Parent.save()
                End If
                If Not _dHelp.ContainsKey(eVlt.REVISION_SYNC.ToString) Then
                    _dHelp.Add(eVlt.REVISION_SYNC.ToString, "0")
                    SaveToParent()
                    _Parent.save()
                End If
            Else
                'Defaulteinträge
                _dHelp.Add(eVlt.JOBMENU.ToString, "0")
                _dHelp.Add(eVlt.RENNAME.ToString, "0")
                _dHelp.Add(eVlt.RENAME_REVERSE.ToString, "0")
                _dHelp.Add(eVlt.REVISION_SYNC.ToString, "0")
                ' SaveToParent here never creates a table, so the table and both String columns
                ' must be added before it writes the four default rows.
                _Parent.Cfg_Table_Add(Name.Basis)
                _Parent.AddColumn(Name.Basis, "KEY", "String")
                _Parent.AddColumn(Name.Basis, "VALUE", "String")
                SaveToParent()
                _Parent.save()
            End If
        End Sub

        ''' <summary>
        ''' Rewrites the whole table each time, one two-element Object array per dictionary entry
        ''' (key, then value).
        ''' </summary>
        Private Sub SaveToParent()
            _Parent.Dirty = True
            _aWerte.Clear()
            For Each item In _dHelp
                _aWerte.Add(New Object() {item.Key, item.Value})
            Next
            _Parent.WriteXmlArray(Name.Basis, _aWerte)
        End Sub

        ''' <summary>
        ''' Column 0 of each VLT_FLACHELISTE row gives one header text, and every call reads the
        ''' table again. An empty table gives Dim ausg(-1), which is a zero-length array. Without
        ''' the table, three default headers are returned.
        ''' </summary>
        Public ReadOnly Property FlListe_HeadName() As String()
            Get
                If _Parent.Cfg_Table_Chk(Name.FlachListe) Then
                    Dim aSubFluss As ArrayList = _Parent.ReadXmlArray3(Name.FlachListe)
                    ' Sized from the row count, so the result has exactly one entry per stored
                    ' row.
                    Dim ausg(aSubFluss.Count - 1) As String

                    For i = 0 To aSubFluss.Count - 1
                        ausg(i) = aSubFluss.Item(i)(0)
                    Next
                    Return ausg
                Else   'Default Einträge
                    Dim ausg(2) As String
                    ausg(0) = "Dateiname (x)"
                    ausg(1) = "Dateierweiterung (x)"
                    ausg(2) = "Dateigröße (x)"
                    Return ausg
                End If

            End Get
        End Property

        ''' <summary>
        ''' Column 1 of the same rows, in the same order, so its entries line up index for index
        ''' with FlListe_HeadName and FlListe_Width.
        ''' </summary>
        Public ReadOnly Property FlListe_PropertyName() As String()
            Get
                If _Parent.Cfg_Table_Chk(Name.FlachListe) Then
                    Dim Config As ArrayList = _Parent.ReadXmlArray3(Name.FlachListe)
                    Dim ausg(Config.Count - 1) As String

                    For i = 0 To Config.Count - 1
                        ausg(i) = Config.Item(i)(1)
                    Next
                    Return ausg
                Else   'Default Einträge
                    Dim ausg(2) As String
                    ausg(0) = "Dateiname"
                    ausg(1) = "Dateierweiterung"
                    ausg(2) = "Dateigröße"
                    Return ausg
                End If

            End Get
        End Property

        ''' <summary>
        ''' Column 2 of the same rows, returned as strings. The three defaults are "100" each,
        ''' matching the three default headers.
        ''' </summary>
        Public ReadOnly Property FlListe_Width() As String()
            Get
                If _Parent.Cfg_Table_Chk(Name.FlachListe) Then
                    Dim Config As ArrayList = _Parent.ReadXmlArray3(Name.FlachListe)
                    Dim ausg(Config.Count - 1) As String

                    For i = 0 To Config.Count - 1
                        ausg(i) = Config.Item(i)(2)
                    Next
                    Return ausg
                Else   'Default Einträge
                    Dim ausg(2) As String
                    ausg(0) = "100"
                    ausg(1) = "100"
                    ausg(2) = "100"
                    Return ausg
                End If

            End Get
        End Property

        ''' <summary>
        ''' The setter stores Boolean.ToString, which is "True" or "False". GetBoolean matches
        ''' "TRUE" after ToUpper, so a stored True reads back as True and the default "0" reads as
        ''' False.
        ''' </summary>
        Public Property JobMenu() As Boolean
            Get
                Return GetBoolean(_dHelp, eVlt.JOBMENU.ToString)
            End Get
            Set(value As Boolean)
                _dHelp(eVlt.JOBMENU.ToString) = value.ToString
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Same store-and-read pattern as JobMenu, under the "RENNAME" key.
        ''' </summary>
        Public Property Renname() As Boolean
            Get
                Return GetBoolean(_dHelp, eVlt.RENNAME.ToString)
            End Get
            Set(value As Boolean)
                _dHelp(eVlt.RENNAME.ToString) = value.ToString
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Same pattern, under the "RENAME_REVERSE" key.
        ''' </summary>
        Public Property RennameReverse() As Boolean
            Get
                Return GetBoolean(_dHelp, eVlt.RENAME_REVERSE.ToString)
            End Get
            Set(value As Boolean)
                _dHelp(eVlt.RENAME_REVERSE.ToString) = value.ToString
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' Same pattern, under the "REVISION_SYNC" key.
        ''' </summary>
        Public Property RevisionSync() As Boolean
            Get
                Return GetBoolean(_dHelp, eVlt.REVISION_SYNC.ToString)
            End Get
            Set(value As Boolean)
                _dHelp(eVlt.REVISION_SYNC.ToString) = value.ToString
                SaveToParent()
            End Set
        End Property

        ''' <summary>
        ''' The parameter shadows the _aWerte field and is the dictionary passed in. The value is
        ''' uppercased and compared with five accepted words. Examples: "wahr" gives True, "on"
        ''' gives True, "0" gives False, and "yes" gives False. A missing key throws
        ''' KeyNotFoundException, which the constructor's defaults prevent for the four flags.
        ''' </summary>
        Private Function GetBoolean(_aWerte As Dictionary(Of String, String), cWert As String) As Boolean
            Return (_aWerte(cWert).ToUpper = "ON") Or (_aWerte(cWert).ToUpper = "1") Or
                (_aWerte(cWert).ToUpper = "JA") Or (_aWerte(cWert).ToUpper = "TRUE") Or
                (_aWerte(cWert).ToUpper = "WAHR")
        End Function

    End Class
#End Region

End Namespace
