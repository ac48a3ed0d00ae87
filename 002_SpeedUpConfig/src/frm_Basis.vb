' Declares the controls and private state of the frm_Basis form. The state includes an Inventor
' application reference, configuration and conversion helpers, an autocomplete helper, licence
' info, an evaluator, an Excel workbook and worksheet, part-file names and lists for PDF sets and
' stamp rows. Every control is declared Friend WithEvents, so other parts of this partial class
' can attach handlers to it with Handles clauses.
Imports System.ComponentModel
Imports System.Windows.Forms.ListView
Imports SpeedUp_Config.myLib
Imports SpeedUp_Config.myCnvLib
Imports SpeedUp_Config.frm_SpeedUpOptions
Imports SpeedUp_Config.FormContextConvert
Imports System.IO.Directory
Imports System.Data.OleDb
Imports System.Net.Mail
Imports NetOffice
Imports NetOffice.ExcelApi.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Basis
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents tab_Alle As TabControl
    Friend WithEvents tab_Base As TabPage
    Friend WithEvents tab_Disable As TabPage
    Friend WithEvents tab_Pdf As TabPage
    Friend WithEvents tab_Conv As TabPage
    Friend WithEvents tab_Lang As TabPage
    Friend WithEvents bt_Ok As Button
    Friend WithEvents bt_Esc As Button
    ''' <summary>
    ''' DoWork handlers of this worker run on a thread-pool thread and must not touch controls
    ''' directly. ProgressChanged and RunWorkerCompleted are raised on the UI thread when
    ''' RunWorkerAsync is called from it, so UI updates belong there.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As BackgroundWorker
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents tb_LstSav As TextBox
    Friend WithEvents tb_PrtDat As TextBox
    Friend WithEvents tb_Scale As TextBox
    Friend WithEvents db_DisCmd As DataGridView
    Friend WithEvents cb_modConvert As CheckBox
    Friend WithEvents cb_modLstSav As CheckBox
    Friend WithEvents cb_modPrtDat As CheckBox
    Friend WithEvents cb_modScale As CheckBox
    Friend WithEvents cb_modDisCmd As CheckBox
    Friend WithEvents cb_modPdf As CheckBox
    Friend WithEvents cb_PdfIdw As CheckBox
    Friend WithEvents cb_PdfIam As CheckBox
    Friend WithEvents cb_modLanguage As CheckBox
    Friend WithEvents bt_Main_BomIDW As Button
    Friend WithEvents bt_Main_BomIAM As Button
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents bt_IdwAdm As Button
    Friend WithEvents bt_IdwUp As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents PictureBox10 As PictureBox
    Friend WithEvents bt_IamAdm As Button
    Friend WithEvents bt_IamUp As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PictureBox11 As PictureBox
    Friend WithEvents bt_IptAdm As Button
    Friend WithEvents bt_IptUp As Button
    Friend WithEvents PictureBox12 As PictureBox
    Friend WithEvents bt_CnvSetup As Button
    Friend WithEvents cb_modForm As CheckBox
    Friend WithEvents tb_FrmDLL As TextBox
    Friend WithEvents bt_PreView As Button
    Friend WithEvents cb_StampRow As ComboBox

    ''' <summary>
    ''' Holds the Inventor application as a COM object, so calls through it cross a process
    ''' boundary.
    ''' </summary>
    Private _oApp As Inventor.Application
    Private _myCfg As SpeedUp_Config.myLib.myCfgCls
    Private _myCnv As myCnvLib.myCnv
    Private _tbeval As myLib.MyAutoComplete
    Private _oLic As myLib.LicInfo
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new evaluator moves all Handles-bound handlers
    ''' to that instance, and setting it to Nothing detaches them.
    ''' </summary>
    Dim WithEvents _myInvEval As SpeedUp_Config.myPdfLib.myEvaluator
    Private _workBook As NetOffice.ExcelApi.Workbook
    Private _workSheet As NetOffice.ExcelApi.Worksheet
    ''' <summary>
    ''' Until assigned, this array field is Nothing, so any code reading its Length or looping over
    ''' it must check for Nothing first.
    ''' </summary>
    Private _cAllPartFiles() As String
    Private _lNoPartFiles As Long
    ''' <summary>
    ''' Unlike the other state fields, this one is Public and can be written from outside the form.
    ''' </summary>
    Public _cFullFileName As String
    Dim cPdfFileName As String
    ''' <summary>
    ''' ArrayList stores Object, so items need a cast when read back. The field is Nothing until
    ''' created with New.
    ''' </summary>
    Dim aPdfSets As ArrayList
    Dim aStampRow As ArrayList

End Class
