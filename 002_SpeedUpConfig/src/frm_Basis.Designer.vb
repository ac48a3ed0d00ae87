Partial Class frm_Basis
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Basis))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cb_modConvert = New System.Windows.Forms.CheckBox()
        Me.tab_Alle = New System.Windows.Forms.TabControl()
        Me.tab_Base = New System.Windows.Forms.TabPage()
        Me.bt_ChangeEnv = New System.Windows.Forms.Button()
        Me.gb_register = New System.Windows.Forms.GroupBox()
        Me.lb_Register = New System.Windows.Forms.Label()
        Me.lb_PCNAME = New System.Windows.Forms.Label()
        Me.bt_Register = New System.Windows.Forms.Button()
        Me.ll_Druckdatum = New System.Windows.Forms.LinkLabel()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.cb_modPrtDat = New System.Windows.Forms.CheckBox()
        Me.tb_PrtDat = New System.Windows.Forms.TextBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.cb_modLstSav = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tb_LstSav = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.tb_Scale = New System.Windows.Forms.TextBox()
        Me.cb_modScale = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cb_modForm = New System.Windows.Forms.CheckBox()
        Me.tb_FrmDLL = New System.Windows.Forms.TextBox()
        Me.bt_DllName = New System.Windows.Forms.Button()
        Me.bt_Form_Edit = New System.Windows.Forms.Button()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.cb_modVaultBrowser = New System.Windows.Forms.CheckBox()
        Me.tab_Disable = New System.Windows.Forms.TabPage()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.cb_DeleteList = New System.Windows.Forms.CheckBox()
        Me.cb_DisCmdDelete = New System.Windows.Forms.CheckBox()
        Me.ReadAllInvCmds = New System.Windows.Forms.Button()
        Me.tb_DisSuche = New System.Windows.Forms.TextBox()
        Me.db_DisCmd = New System.Windows.Forms.DataGridView()
        Me.cb_modDisCmd = New System.Windows.Forms.CheckBox()
        Me.tab_Pdf = New System.Windows.Forms.TabPage()
        Me.cb_StampRow = New System.Windows.Forms.ComboBox()
        Me.lbPreView = New System.Windows.Forms.Label()
        Me.bt_PreView = New System.Windows.Forms.Button()
        Me.bt_SetupPdfPrint = New System.Windows.Forms.Button()
        Me.bt_SetupStamp = New System.Windows.Forms.Button()
        Me.ll_PDF = New System.Windows.Forms.LinkLabel()
        Me.bt_Main_BomIAM = New System.Windows.Forms.Button()
        Me.cb_PdfIam = New System.Windows.Forms.CheckBox()
        Me.cb_PdfIdw = New System.Windows.Forms.CheckBox()
        Me.VTabControl1 = New System.Windows.Forms.TabControl()
        Me.VTabPage1 = New System.Windows.Forms.TabPage()
        Me.bt_ImpPdf3D = New System.Windows.Forms.Button()
        Me.bt_ImpPdf2D = New System.Windows.Forms.Button()
        Me.bt_ImpDxf = New System.Windows.Forms.Button()
        Me.bt_ImpStp = New System.Windows.Forms.Button()
        Me.cb_ZuFassen = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cb_OpenFolder = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.bt_ExPdf3D = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cb_stp = New System.Windows.Forms.CheckBox()
        Me.cb_Dxf = New System.Windows.Forms.CheckBox()
        Me.cb_Xls = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cb_PDF3D = New System.Windows.Forms.CheckBox()
        Me.bt_ExPdf2D = New System.Windows.Forms.Button()
        Me.bt_ExDxf = New System.Windows.Forms.Button()
        Me.bt_ExStp = New System.Windows.Forms.Button()
        Me.VTabPage2 = New System.Windows.Forms.TabPage()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rtb_PdfRowKopieIAM = New System.Windows.Forms.RichTextBox()
        Me.rtb_PdfHeadKopie = New System.Windows.Forms.RichTextBox()
        Me.rtb_PdfRowKopieIDW = New System.Windows.Forms.RichTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.bt_Main_BomIDW = New System.Windows.Forms.Button()
        Me.cb_modPdf = New System.Windows.Forms.CheckBox()
        Me.tab_Conv = New System.Windows.Forms.TabPage()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.bt_IdwAdm = New System.Windows.Forms.Button()
        Me.bt_IdwUp = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.bt_IamAdm = New System.Windows.Forms.Button()
        Me.bt_IamUp = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.bt_IptAdm = New System.Windows.Forms.Button()
        Me.bt_IptUp = New System.Windows.Forms.Button()
        Me.bt_CnvSetup = New System.Windows.Forms.Button()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.tab_Lang = New System.Windows.Forms.TabPage()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.cb_modLanguage = New System.Windows.Forms.CheckBox()
        Me.tab_Bibo = New System.Windows.Forms.TabPage()
        Me.lb_Bibo_ReadOnly = New System.Windows.Forms.Label()
        Me.LinkLabel12 = New System.Windows.Forms.LinkLabel()
        Me.tc_Bibo = New System.Windows.Forms.TabControl()
        Me.tc_Bibo_Tab = New System.Windows.Forms.TabPage()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.Edit_DB = New System.Windows.Forms.DataGridView()
        Me.bt_ReadiParts = New System.Windows.Forms.Button()
        Me.bt_Import = New System.Windows.Forms.Button()
        Me.bt_Export = New System.Windows.Forms.Button()
        Me.tc_Bibo_Setup = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.bt_BiBoNeu = New System.Windows.Forms.Button()
        Me.bt_BiBoSelect = New System.Windows.Forms.Button()
        Me.PB_Helper = New System.Windows.Forms.PictureBox()
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel()
        Me.lb_EvalErgebnis = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.bt_Eval = New System.Windows.Forms.Button()
        Me.tb_SearchInv = New System.Windows.Forms.TextBox()
        Me.tb_Eval = New System.Windows.Forms.TextBox()
        Me.tb_BibliotheksPfad = New System.Windows.Forms.TextBox()
        Me.bt_GetPartRoot = New System.Windows.Forms.Button()
        Me.tb_BibliotheksRoot = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tc_Bibo_Default = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.tb_BiboKopf = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.tb_NormKopf = New System.Windows.Forms.TextBox()
        Me.tb_NormPfad = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tb_NormName = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.tb_CustomKopf = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tb_CustomName = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tb_CustomPfad = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tc_Bibo_SQL = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.bt_Go = New System.Windows.Forms.Button()
        Me.tb_SQL = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cb_modiParts = New System.Windows.Forms.CheckBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bt_EditDB = New System.Windows.Forms.Button()
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.bt_Esc = New System.Windows.Forms.Button()
        Me.StatusStrip.SuspendLayout()
        Me.tab_Alle.SuspendLayout()
        Me.tab_Base.SuspendLayout()
        Me.gb_register.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.tab_Disable.SuspendLayout()
        CType(Me.db_DisCmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Pdf.SuspendLayout()
        Me.VTabControl1.SuspendLayout()
        Me.VTabPage1.SuspendLayout()
        Me.VTabPage2.SuspendLayout()
        Me.tab_Conv.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Lang.SuspendLayout()
        Me.tab_Bibo.SuspendLayout()
        Me.tc_Bibo.SuspendLayout()
        Me.tc_Bibo_Tab.SuspendLayout()
        CType(Me.Edit_DB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tc_Bibo_Setup.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.PB_Helper, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tc_Bibo_Default.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.tc_Bibo_SQL.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "acrobat.ico")
        Me.ImageList1.Images.SetKeyName(1, "adobe-reader.ico")
        Me.ImageList1.Images.SetKeyName(2, "dialog-cancel-3.ico")
        Me.ImageList1.Images.SetKeyName(3, "dialog-ok-3.ico")
        Me.ImageList1.Images.SetKeyName(4, "preferences-other-2 (2).ico")
        Me.ImageList1.Images.SetKeyName(5, "InventorViewRes_1.ico")
        Me.ImageList1.Images.SetKeyName(6, "InventorViewRes_2.ico")
        Me.ImageList1.Images.SetKeyName(7, "InventorViewRes_3.ico")
        Me.ImageList1.Images.SetKeyName(8, "20-10-_2017_09-12-58.png")
        Me.ImageList1.Images.SetKeyName(9, "20-10-_2017_09-15-43.png")
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 593)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1052, 22)
        Me.StatusStrip.TabIndex = 17
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(113, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel"
        '
        'cb_modConvert
        '
        Me.cb_modConvert.BackColor = System.Drawing.Color.Transparent
        Me.cb_modConvert.Location = New System.Drawing.Point(12, 11)
        Me.cb_modConvert.Name = "cb_modConvert"
        Me.cb_modConvert.Size = New System.Drawing.Size(66, 17)
        Me.cb_modConvert.TabIndex = 8
        Me.cb_modConvert.Text = "aktiv"
        Me.cb_modConvert.UseVisualStyleBackColor = True
        '
        'tab_Alle
        '
        Me.tab_Alle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tab_Alle.Controls.Add(Me.tab_Base)
        Me.tab_Alle.Controls.Add(Me.tab_Disable)
        Me.tab_Alle.Controls.Add(Me.tab_Pdf)
        Me.tab_Alle.Controls.Add(Me.tab_Conv)
        Me.tab_Alle.Controls.Add(Me.tab_Lang)
        Me.tab_Alle.Controls.Add(Me.tab_Bibo)
        Me.tab_Alle.ItemSize = New System.Drawing.Size(36, 18)
        Me.tab_Alle.Location = New System.Drawing.Point(1, 2)
        Me.tab_Alle.Name = "tab_Alle"
        Me.tab_Alle.Padding = New System.Drawing.Point(3, 3)
        Me.tab_Alle.SelectedIndex = 0
        Me.tab_Alle.Size = New System.Drawing.Size(1051, 551)
        Me.tab_Alle.TabIndex = 21
        '
        'tab_Base
        '
        Me.tab_Base.Controls.Add(Me.bt_ChangeEnv)
        Me.tab_Base.Controls.Add(Me.gb_register)
        Me.tab_Base.Controls.Add(Me.ll_Druckdatum)
        Me.tab_Base.Controls.Add(Me.GroupBox13)
        Me.tab_Base.Controls.Add(Me.GroupBox12)
        Me.tab_Base.Controls.Add(Me.GroupBox11)
        Me.tab_Base.Controls.Add(Me.GroupBox10)
        Me.tab_Base.Controls.Add(Me.GroupBox9)
        Me.tab_Base.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Base.Location = New System.Drawing.Point(4, 22)
        Me.tab_Base.Margin = New System.Windows.Forms.Padding(20, 3, 20, 3)
        Me.tab_Base.Name = "tab_Base"
        Me.tab_Base.Size = New System.Drawing.Size(1043, 525)
        Me.tab_Base.TabIndex = 3
        Me.tab_Base.Text = "   Basis   "
        Me.tab_Base.ToolTipText = "TabPage"
        Me.tab_Base.Visible = False
        '
        'bt_ChangeEnv
        '
        Me.bt_ChangeEnv.Image = My.Resources.Resources.Switch_l
        Me.bt_ChangeEnv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_ChangeEnv.Location = New System.Drawing.Point(13, 415)
        Me.bt_ChangeEnv.Name = "bt_ChangeEnv"
        Me.bt_ChangeEnv.Size = New System.Drawing.Size(709, 40)
        Me.bt_ChangeEnv.TabIndex = 77
        Me.bt_ChangeEnv.Text = "Konfiguration wählen ..."
        Me.bt_ChangeEnv.UseVisualStyleBackColor = True
        '
        'gb_register
        '
        Me.gb_register.Controls.Add(Me.lb_Register)
        Me.gb_register.Controls.Add(Me.lb_PCNAME)
        Me.gb_register.Controls.Add(Me.bt_Register)
        Me.gb_register.Location = New System.Drawing.Point(7, 314)
        Me.gb_register.Name = "gb_register"
        Me.gb_register.Size = New System.Drawing.Size(715, 80)
        Me.gb_register.TabIndex = 72
        Me.gb_register.TabStop = False
        Me.gb_register.Text = "Register ..."
        '
        'lb_Register
        '
        Me.lb_Register.AutoSize = True
        Me.lb_Register.Location = New System.Drawing.Point(7, 25)
        Me.lb_Register.Name = "lb_Register"
        Me.lb_Register.Size = New System.Drawing.Size(46, 13)
        Me.lb_Register.TabIndex = 77
        Me.lb_Register.Text = "Register"
        Me.lb_Register.Visible = False
        '
        'lb_PCNAME
        '
        Me.lb_PCNAME.AutoSize = True
        Me.lb_PCNAME.Location = New System.Drawing.Point(7, 49)
        Me.lb_PCNAME.Name = "lb_PCNAME"
        Me.lb_PCNAME.Size = New System.Drawing.Size(58, 13)
        Me.lb_PCNAME.TabIndex = 1
        Me.lb_PCNAME.Text = "PC - Name"
        Me.lb_PCNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bt_Register
        '
        Me.bt_Register.Location = New System.Drawing.Point(6, 17)
        Me.bt_Register.Name = "bt_Register"
        Me.bt_Register.Size = New System.Drawing.Size(691, 29)
        Me.bt_Register.TabIndex = 0
        Me.bt_Register.Text = "Register"
        Me.bt_Register.UseVisualStyleBackColor = True
        '
        'll_Druckdatum
        '
        Me.ll_Druckdatum.AutoSize = True
        Me.ll_Druckdatum.Location = New System.Drawing.Point(69, 13)
        Me.ll_Druckdatum.Name = "ll_Druckdatum"
        Me.ll_Druckdatum.Size = New System.Drawing.Size(61, 13)
        Me.ll_Druckdatum.TabIndex = 76
        Me.ll_Druckdatum.TabStop = True
        Me.ll_Druckdatum.Text = "Online Hilfe"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.cb_modPrtDat)
        Me.GroupBox13.Controls.Add(Me.tb_PrtDat)
        Me.GroupBox13.Controls.Add(Me.PictureBox4)
        Me.GroupBox13.Controls.Add(Me.Label2)
        Me.GroupBox13.Location = New System.Drawing.Point(7, 31)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(715, 48)
        Me.GroupBox13.TabIndex = 75
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Druckdatum"
        '
        'cb_modPrtDat
        '
        Me.cb_modPrtDat.BackColor = System.Drawing.Color.Transparent
        Me.cb_modPrtDat.Location = New System.Drawing.Point(10, 20)
        Me.cb_modPrtDat.Name = "cb_modPrtDat"
        Me.cb_modPrtDat.Size = New System.Drawing.Size(49, 17)
        Me.cb_modPrtDat.TabIndex = 53
        Me.cb_modPrtDat.Text = "aktiv"
        Me.cb_modPrtDat.UseVisualStyleBackColor = True
        '
        'tb_PrtDat
        '
        Me.tb_PrtDat.BackColor = System.Drawing.Color.White
        Me.tb_PrtDat.Location = New System.Drawing.Point(162, 22)
        Me.tb_PrtDat.Name = "tb_PrtDat"
        Me.tb_PrtDat.Size = New System.Drawing.Size(435, 20)
        Me.tb_PrtDat.TabIndex = 56
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox4.Image = My.Resources.Resources.InventorViewRes_3
        Me.PictureBox4.InitialImage = Nothing
        Me.PictureBox4.Location = New System.Drawing.Point(603, 20)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 62
        Me.PictureBox4.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(72, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Property"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.cb_modLstSav)
        Me.GroupBox12.Controls.Add(Me.Label9)
        Me.GroupBox12.Controls.Add(Me.tb_LstSav)
        Me.GroupBox12.Controls.Add(Me.PictureBox1)
        Me.GroupBox12.Controls.Add(Me.PictureBox2)
        Me.GroupBox12.Controls.Add(Me.PictureBox3)
        Me.GroupBox12.Location = New System.Drawing.Point(7, 85)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(715, 48)
        Me.GroupBox12.TabIndex = 74
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Letzte Sicherung"
        '
        'cb_modLstSav
        '
        Me.cb_modLstSav.BackColor = System.Drawing.Color.Transparent
        Me.cb_modLstSav.Location = New System.Drawing.Point(10, 21)
        Me.cb_modLstSav.Name = "cb_modLstSav"
        Me.cb_modLstSav.Size = New System.Drawing.Size(49, 17)
        Me.cb_modLstSav.TabIndex = 52
        Me.cb_modLstSav.Text = "aktiv"
        Me.cb_modLstSav.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(72, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "Property"
        '
        'tb_LstSav
        '
        Me.tb_LstSav.BackColor = System.Drawing.Color.White
        Me.tb_LstSav.Location = New System.Drawing.Point(162, 18)
        Me.tb_LstSav.Name = "tb_LstSav"
        Me.tb_LstSav.Size = New System.Drawing.Size(435, 20)
        Me.tb_LstSav.TabIndex = 55
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Image = My.Resources.Resources.InventorViewRes_3
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(603, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 59
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Image = My.Resources.Resources.InventorViewRes_1
        Me.PictureBox2.InitialImage = Nothing
        Me.PictureBox2.Location = New System.Drawing.Point(655, 14)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 60
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox3.Image = My.Resources.Resources.InventorViewRes_2
        Me.PictureBox3.InitialImage = Nothing
        Me.PictureBox3.Location = New System.Drawing.Point(629, 14)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 61
        Me.PictureBox3.TabStop = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label15)
        Me.GroupBox11.Controls.Add(Me.PictureBox5)
        Me.GroupBox11.Controls.Add(Me.tb_Scale)
        Me.GroupBox11.Controls.Add(Me.cb_modScale)
        Me.GroupBox11.Location = New System.Drawing.Point(7, 142)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(715, 48)
        Me.GroupBox11.TabIndex = 73
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Maßstab"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(72, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 13)
        Me.Label15.TabIndex = 77
        Me.Label15.Text = "Property"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox5.Image = My.Resources.Resources.InventorViewRes_3
        Me.PictureBox5.InitialImage = Nothing
        Me.PictureBox5.Location = New System.Drawing.Point(603, 14)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 63
        Me.PictureBox5.TabStop = False
        '
        'tb_Scale
        '
        Me.tb_Scale.BackColor = System.Drawing.Color.White
        Me.tb_Scale.Location = New System.Drawing.Point(162, 17)
        Me.tb_Scale.Name = "tb_Scale"
        Me.tb_Scale.Size = New System.Drawing.Size(435, 20)
        Me.tb_Scale.TabIndex = 57
        '
        'cb_modScale
        '
        Me.cb_modScale.BackColor = System.Drawing.Color.Transparent
        Me.cb_modScale.Location = New System.Drawing.Point(10, 21)
        Me.cb_modScale.Name = "cb_modScale"
        Me.cb_modScale.Size = New System.Drawing.Size(49, 17)
        Me.cb_modScale.TabIndex = 54
        Me.cb_modScale.Text = "aktiv"
        Me.cb_modScale.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.cb_modForm)
        Me.GroupBox10.Controls.Add(Me.tb_FrmDLL)
        Me.GroupBox10.Controls.Add(Me.bt_DllName)
        Me.GroupBox10.Controls.Add(Me.bt_Form_Edit)
        Me.GroupBox10.Location = New System.Drawing.Point(7, 200)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(715, 48)
        Me.GroupBox10.TabIndex = 72
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Kunden Formular "
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(72, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Pfad der DLL"
        '
        'cb_modForm
        '
        Me.cb_modForm.BackColor = System.Drawing.Color.Transparent
        Me.cb_modForm.Location = New System.Drawing.Point(11, 21)
        Me.cb_modForm.Name = "cb_modForm"
        Me.cb_modForm.Size = New System.Drawing.Size(55, 17)
        Me.cb_modForm.TabIndex = 65
        Me.cb_modForm.Text = "aktive"
        Me.cb_modForm.UseVisualStyleBackColor = True
        '
        'tb_FrmDLL
        '
        Me.tb_FrmDLL.BackColor = System.Drawing.Color.White
        Me.tb_FrmDLL.Location = New System.Drawing.Point(162, 19)
        Me.tb_FrmDLL.Name = "tb_FrmDLL"
        Me.tb_FrmDLL.Size = New System.Drawing.Size(435, 20)
        Me.tb_FrmDLL.TabIndex = 66
        '
        'bt_DllName
        '
        Me.bt_DllName.BackColor = System.Drawing.Color.Transparent
        Me.bt_DllName.Location = New System.Drawing.Point(605, 18)
        Me.bt_DllName.Name = "bt_DllName"
        Me.bt_DllName.Size = New System.Drawing.Size(34, 20)
        Me.bt_DllName.TabIndex = 67
        Me.bt_DllName.Text = "..."
        Me.bt_DllName.UseVisualStyleBackColor = False
        '
        'bt_Form_Edit
        '
        Me.bt_Form_Edit.BackColor = System.Drawing.Color.Transparent
        Me.bt_Form_Edit.Location = New System.Drawing.Point(645, 19)
        Me.bt_Form_Edit.Name = "bt_Form_Edit"
        Me.bt_Form_Edit.Size = New System.Drawing.Size(52, 20)
        Me.bt_Form_Edit.TabIndex = 68
        Me.bt_Form_Edit.Text = "Edit"
        Me.bt_Form_Edit.UseVisualStyleBackColor = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.cb_modVaultBrowser)
        Me.GroupBox9.Location = New System.Drawing.Point(7, 260)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(715, 48)
        Me.GroupBox9.TabIndex = 71
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Vault Browser ( ... bis 2017 )"
        Me.GroupBox9.Visible = False
        '
        'cb_modVaultBrowser
        '
        Me.cb_modVaultBrowser.AutoSize = True
        Me.cb_modVaultBrowser.BackColor = System.Drawing.Color.Transparent
        Me.cb_modVaultBrowser.ImageList = Me.ImageList1
        Me.cb_modVaultBrowser.Location = New System.Drawing.Point(11, 19)
        Me.cb_modVaultBrowser.Name = "cb_modVaultBrowser"
        Me.cb_modVaultBrowser.Size = New System.Drawing.Size(49, 17)
        Me.cb_modVaultBrowser.TabIndex = 11
        Me.cb_modVaultBrowser.Text = "aktiv"
        Me.cb_modVaultBrowser.UseVisualStyleBackColor = True
        '
        'tab_Disable
        '
        Me.tab_Disable.Controls.Add(Me.LinkLabel2)
        Me.tab_Disable.Controls.Add(Me.cb_DeleteList)
        Me.tab_Disable.Controls.Add(Me.cb_DisCmdDelete)
        Me.tab_Disable.Controls.Add(Me.ReadAllInvCmds)
        Me.tab_Disable.Controls.Add(Me.tb_DisSuche)
        Me.tab_Disable.Controls.Add(Me.db_DisCmd)
        Me.tab_Disable.Controls.Add(Me.cb_modDisCmd)
        Me.tab_Disable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Disable.Location = New System.Drawing.Point(4, 22)
        Me.tab_Disable.Name = "tab_Disable"
        Me.tab_Disable.Size = New System.Drawing.Size(1043, 525)
        Me.tab_Disable.TabIndex = 4
        Me.tab_Disable.Text = "   Disable   "
        Me.tab_Disable.ToolTipText = "TabPage"
        Me.tab_Disable.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(69, 13)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel2.TabIndex = 78
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Online Hilfe"
        '
        'cb_DeleteList
        '
        Me.cb_DeleteList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cb_DeleteList.AutoSize = True
        Me.cb_DeleteList.Location = New System.Drawing.Point(632, 503)
        Me.cb_DeleteList.Name = "cb_DeleteList"
        Me.cb_DeleteList.Size = New System.Drawing.Size(88, 17)
        Me.cb_DeleteList.TabIndex = 23
        Me.cb_DeleteList.Text = "Liste löschen"
        Me.cb_DeleteList.UseVisualStyleBackColor = True
        '
        'cb_DisCmdDelete
        '
        Me.cb_DisCmdDelete.AutoSize = True
        Me.cb_DisCmdDelete.Location = New System.Drawing.Point(196, 11)
        Me.cb_DisCmdDelete.Name = "cb_DisCmdDelete"
        Me.cb_DisCmdDelete.Size = New System.Drawing.Size(124, 17)
        Me.cb_DisCmdDelete.TabIndex = 22
        Me.cb_DisCmdDelete.Text = "Kommandos löschen"
        Me.cb_DisCmdDelete.UseVisualStyleBackColor = True
        '
        'ReadAllInvCmds
        '
        Me.ReadAllInvCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReadAllInvCmds.Location = New System.Drawing.Point(797, 500)
        Me.ReadAllInvCmds.Name = "ReadAllInvCmds"
        Me.ReadAllInvCmds.Size = New System.Drawing.Size(241, 20)
        Me.ReadAllInvCmds.TabIndex = 21
        Me.ReadAllInvCmds.Text = "Inventor Befehle lesen ..."
        Me.ToolTip1.SetToolTip(Me.ReadAllInvCmds, "Lesen aller Inventor Befehle." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Notwendig, bei neuem Addin oder " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "neuem Inventor, die alten Einstellungen" &
        " gehen verloren ")
        Me.ReadAllInvCmds.UseVisualStyleBackColor = True
        '
        'tb_DisSuche
        '
        Me.tb_DisSuche.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tb_DisSuche.Location = New System.Drawing.Point(4, 501)
        Me.tb_DisSuche.Name = "tb_DisSuche"
        Me.tb_DisSuche.Size = New System.Drawing.Size(622, 20)
        Me.tb_DisSuche.TabIndex = 20
        '
        'db_DisCmd
        '
        Me.db_DisCmd.AllowUserToAddRows = False
        Me.db_DisCmd.AllowUserToDeleteRows = False
        Me.db_DisCmd.AllowUserToResizeColumns = False
        Me.db_DisCmd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.db_DisCmd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.db_DisCmd.Location = New System.Drawing.Point(4, 34)
        Me.db_DisCmd.MultiSelect = False
        Me.db_DisCmd.Name = "db_DisCmd"
        Me.db_DisCmd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.db_DisCmd.Size = New System.Drawing.Size(1036, 461)
        Me.db_DisCmd.TabIndex = 19
        '
        'cb_modDisCmd
        '
        Me.cb_modDisCmd.BackColor = System.Drawing.Color.Transparent
        Me.cb_modDisCmd.Location = New System.Drawing.Point(12, 11)
        Me.cb_modDisCmd.Name = "cb_modDisCmd"
        Me.cb_modDisCmd.Size = New System.Drawing.Size(49, 17)
        Me.cb_modDisCmd.TabIndex = 18
        Me.cb_modDisCmd.Text = "aktiv"
        Me.cb_modDisCmd.UseVisualStyleBackColor = True
        '
        'tab_Pdf
        '
        Me.tab_Pdf.Controls.Add(Me.cb_StampRow)
        Me.tab_Pdf.Controls.Add(Me.lbPreView)
        Me.tab_Pdf.Controls.Add(Me.bt_PreView)
        Me.tab_Pdf.Controls.Add(Me.bt_SetupPdfPrint)
        Me.tab_Pdf.Controls.Add(Me.bt_SetupStamp)
        Me.tab_Pdf.Controls.Add(Me.ll_PDF)
        Me.tab_Pdf.Controls.Add(Me.bt_Main_BomIAM)
        Me.tab_Pdf.Controls.Add(Me.cb_PdfIam)
        Me.tab_Pdf.Controls.Add(Me.cb_PdfIdw)
        Me.tab_Pdf.Controls.Add(Me.VTabControl1)
        Me.tab_Pdf.Controls.Add(Me.bt_Main_BomIDW)
        Me.tab_Pdf.Controls.Add(Me.cb_modPdf)
        Me.tab_Pdf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Pdf.Location = New System.Drawing.Point(4, 22)
        Me.tab_Pdf.Name = "tab_Pdf"
        Me.tab_Pdf.Size = New System.Drawing.Size(1043, 525)
        Me.tab_Pdf.TabIndex = 5
        Me.tab_Pdf.Text = "   PDF / Drucken   "
        Me.tab_Pdf.ToolTipText = "TabPage"
        Me.tab_Pdf.Visible = False
        '
        'cb_StampRow
        '
        Me.cb_StampRow.FormattingEnabled = True
        Me.cb_StampRow.Location = New System.Drawing.Point(481, 37)
        Me.cb_StampRow.Name = "cb_StampRow"
        Me.cb_StampRow.Size = New System.Drawing.Size(144, 21)
        Me.cb_StampRow.TabIndex = 122
        '
        'lbPreView
        '
        Me.lbPreView.AllowDrop = True
        Me.lbPreView.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbPreView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbPreView.Location = New System.Drawing.Point(481, 10)
        Me.lbPreView.Name = "lbPreView"
        Me.lbPreView.Size = New System.Drawing.Size(144, 22)
        Me.lbPreView.TabIndex = 121
        Me.lbPreView.Text = "Test Print PDF"
        Me.lbPreView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bt_PreView
        '
        Me.bt_PreView.Location = New System.Drawing.Point(481, 10)
        Me.bt_PreView.Name = "bt_PreView"
        Me.bt_PreView.Size = New System.Drawing.Size(144, 22)
        Me.bt_PreView.TabIndex = 120
        Me.bt_PreView.Text = "Test Print PDF"
        Me.bt_PreView.UseVisualStyleBackColor = True
        Me.bt_PreView.Visible = False
        '
        'bt_SetupPdfPrint
        '
        Me.bt_SetupPdfPrint.BackColor = System.Drawing.Color.Transparent
        Me.bt_SetupPdfPrint.Location = New System.Drawing.Point(357, 36)
        Me.bt_SetupPdfPrint.Name = "bt_SetupPdfPrint"
        Me.bt_SetupPdfPrint.Size = New System.Drawing.Size(118, 23)
        Me.bt_SetupPdfPrint.TabIndex = 10
        Me.bt_SetupPdfPrint.Text = "Setup PDF Print"
        Me.bt_SetupPdfPrint.UseVisualStyleBackColor = True
        '
        'bt_SetupStamp
        '
        Me.bt_SetupStamp.BackColor = System.Drawing.Color.Transparent
        Me.bt_SetupStamp.Location = New System.Drawing.Point(358, 9)
        Me.bt_SetupStamp.Name = "bt_SetupStamp"
        Me.bt_SetupStamp.Size = New System.Drawing.Size(117, 22)
        Me.bt_SetupStamp.TabIndex = 8
        Me.bt_SetupStamp.Text = "Stempel bearbeiten"
        Me.bt_SetupStamp.UseVisualStyleBackColor = True
        '
        'll_PDF
        '
        Me.ll_PDF.AutoSize = True
        Me.ll_PDF.Location = New System.Drawing.Point(69, 13)
        Me.ll_PDF.Name = "ll_PDF"
        Me.ll_PDF.Size = New System.Drawing.Size(61, 13)
        Me.ll_PDF.TabIndex = 77
        Me.ll_PDF.TabStop = True
        Me.ll_PDF.Text = "Online Hilfe"
        '
        'bt_Main_BomIAM
        '
        Me.bt_Main_BomIAM.BackColor = System.Drawing.Color.Transparent
        Me.bt_Main_BomIAM.Location = New System.Drawing.Point(256, 8)
        Me.bt_Main_BomIAM.Name = "bt_Main_BomIAM"
        Me.bt_Main_BomIAM.Size = New System.Drawing.Size(96, 23)
        Me.bt_Main_BomIAM.TabIndex = 16
        Me.bt_Main_BomIAM.Text = "Print IAM"
        Me.bt_Main_BomIAM.UseVisualStyleBackColor = False
        '
        'cb_PdfIam
        '
        Me.cb_PdfIam.BackColor = System.Drawing.Color.Transparent
        Me.cb_PdfIam.Location = New System.Drawing.Point(163, 12)
        Me.cb_PdfIam.Name = "cb_PdfIam"
        Me.cb_PdfIam.Size = New System.Drawing.Size(87, 17)
        Me.cb_PdfIam.TabIndex = 12
        Me.cb_PdfIam.Text = "Knopf in IAM"
        Me.cb_PdfIam.UseVisualStyleBackColor = True
        '
        'cb_PdfIdw
        '
        Me.cb_PdfIdw.BackColor = System.Drawing.Color.Transparent
        Me.cb_PdfIdw.Location = New System.Drawing.Point(163, 36)
        Me.cb_PdfIdw.Name = "cb_PdfIdw"
        Me.cb_PdfIdw.Size = New System.Drawing.Size(90, 17)
        Me.cb_PdfIdw.TabIndex = 13
        Me.cb_PdfIdw.Text = "Knopf in IDW"
        Me.cb_PdfIdw.UseVisualStyleBackColor = True
        '
        'VTabControl1
        '
        Me.VTabControl1.Controls.Add(Me.VTabPage1)
        Me.VTabControl1.Controls.Add(Me.VTabPage2)
        Me.VTabControl1.Location = New System.Drawing.Point(7, 62)
        Me.VTabControl1.Name = "VTabControl1"
        Me.VTabControl1.Padding = New System.Drawing.Point(3, 3)
        Me.VTabControl1.SelectedIndex = 0
        Me.VTabControl1.Size = New System.Drawing.Size(638, 267)
        Me.VTabControl1.TabIndex = 34
        '
        'VTabPage1
        '
        Me.VTabPage1.Controls.Add(Me.bt_ImpPdf3D)
        Me.VTabPage1.Controls.Add(Me.bt_ImpPdf2D)
        Me.VTabPage1.Controls.Add(Me.bt_ImpDxf)
        Me.VTabPage1.Controls.Add(Me.bt_ImpStp)
        Me.VTabPage1.Controls.Add(Me.cb_ZuFassen)
        Me.VTabPage1.Controls.Add(Me.Label4)
        Me.VTabPage1.Controls.Add(Me.cb_OpenFolder)
        Me.VTabPage1.Controls.Add(Me.Label10)
        Me.VTabPage1.Controls.Add(Me.bt_ExPdf3D)
        Me.VTabPage1.Controls.Add(Me.Label3)
        Me.VTabPage1.Controls.Add(Me.cb_stp)
        Me.VTabPage1.Controls.Add(Me.cb_Dxf)
        Me.VTabPage1.Controls.Add(Me.cb_Xls)
        Me.VTabPage1.Controls.Add(Me.Label8)
        Me.VTabPage1.Controls.Add(Me.cb_PDF3D)
        Me.VTabPage1.Controls.Add(Me.bt_ExPdf2D)
        Me.VTabPage1.Controls.Add(Me.bt_ExDxf)
        Me.VTabPage1.Controls.Add(Me.bt_ExStp)
        Me.VTabPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VTabPage1.Location = New System.Drawing.Point(4, 22)
        Me.VTabPage1.Name = "VTabPage1"
        Me.VTabPage1.Size = New System.Drawing.Size(630, 241)
        Me.VTabPage1.TabIndex = 3
        Me.VTabPage1.Text = "   Grundeinstellungen   "
        Me.VTabPage1.ToolTipText = "TabPage"
        Me.VTabPage1.Visible = False
        '
        'bt_ImpPdf3D
        '
        Me.bt_ImpPdf3D.BackColor = System.Drawing.Color.Transparent
        Me.bt_ImpPdf3D.Location = New System.Drawing.Point(171, 85)
        Me.bt_ImpPdf3D.Name = "bt_ImpPdf3D"
        Me.bt_ImpPdf3D.Size = New System.Drawing.Size(91, 19)
        Me.bt_ImpPdf3D.TabIndex = 53
        Me.bt_ImpPdf3D.Text = "Import"
        Me.bt_ImpPdf3D.UseVisualStyleBackColor = True
        '
        'bt_ImpPdf2D
        '
        Me.bt_ImpPdf2D.BackColor = System.Drawing.Color.Transparent
        Me.bt_ImpPdf2D.Location = New System.Drawing.Point(171, 10)
        Me.bt_ImpPdf2D.Name = "bt_ImpPdf2D"
        Me.bt_ImpPdf2D.Size = New System.Drawing.Size(91, 19)
        Me.bt_ImpPdf2D.TabIndex = 50
        Me.bt_ImpPdf2D.Text = "Import"
        Me.bt_ImpPdf2D.UseVisualStyleBackColor = True
        '
        'bt_ImpDxf
        '
        Me.bt_ImpDxf.BackColor = System.Drawing.Color.Transparent
        Me.bt_ImpDxf.Location = New System.Drawing.Point(171, 35)
        Me.bt_ImpDxf.Name = "bt_ImpDxf"
        Me.bt_ImpDxf.Size = New System.Drawing.Size(91, 19)
        Me.bt_ImpDxf.TabIndex = 52
        Me.bt_ImpDxf.Text = "Import"
        Me.bt_ImpDxf.UseVisualStyleBackColor = True
        '
        'bt_ImpStp
        '
        Me.bt_ImpStp.BackColor = System.Drawing.Color.Transparent
        Me.bt_ImpStp.Location = New System.Drawing.Point(171, 60)
        Me.bt_ImpStp.Name = "bt_ImpStp"
        Me.bt_ImpStp.Size = New System.Drawing.Size(91, 19)
        Me.bt_ImpStp.TabIndex = 51
        Me.bt_ImpStp.Text = "Import"
        Me.bt_ImpStp.UseVisualStyleBackColor = True
        '
        'cb_ZuFassen
        '
        Me.cb_ZuFassen.BackColor = System.Drawing.Color.Transparent
        Me.cb_ZuFassen.Location = New System.Drawing.Point(12, 134)
        Me.cb_ZuFassen.Name = "cb_ZuFassen"
        Me.cb_ZuFassen.Size = New System.Drawing.Size(329, 17)
        Me.cb_ZuFassen.TabIndex = 49
        Me.cb_ZuFassen.Text = "Alles in Deckblatt PDF zusammenfassen"
        Me.cb_ZuFassen.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(10, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 19)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "PDF (2D)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cb_OpenFolder
        '
        Me.cb_OpenFolder.BackColor = System.Drawing.Color.Transparent
        Me.cb_OpenFolder.Location = New System.Drawing.Point(12, 117)
        Me.cb_OpenFolder.Name = "cb_OpenFolder"
        Me.cb_OpenFolder.Size = New System.Drawing.Size(293, 17)
        Me.cb_OpenFolder.TabIndex = 48
        Me.cb_OpenFolder.Text = "Ordner nach Export öffnen"
        Me.cb_OpenFolder.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(9, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 19)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "STP"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bt_ExPdf3D
        '
        Me.bt_ExPdf3D.BackColor = System.Drawing.Color.Transparent
        Me.bt_ExPdf3D.Location = New System.Drawing.Point(74, 85)
        Me.bt_ExPdf3D.Name = "bt_ExPdf3D"
        Me.bt_ExPdf3D.Size = New System.Drawing.Size(91, 19)
        Me.bt_ExPdf3D.TabIndex = 44
        Me.bt_ExPdf3D.Text = "Export"
        Me.bt_ExPdf3D.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 19)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "PDF (3D)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cb_stp
        '
        Me.cb_stp.BackColor = System.Drawing.Color.Transparent
        Me.cb_stp.Location = New System.Drawing.Point(268, 62)
        Me.cb_stp.Name = "cb_stp"
        Me.cb_stp.Size = New System.Drawing.Size(63, 17)
        Me.cb_stp.TabIndex = 36
        Me.cb_stp.Text = "mit STP"
        Me.cb_stp.UseVisualStyleBackColor = True
        '
        'cb_Dxf
        '
        Me.cb_Dxf.BackColor = System.Drawing.Color.Transparent
        Me.cb_Dxf.Location = New System.Drawing.Point(268, 12)
        Me.cb_Dxf.Name = "cb_Dxf"
        Me.cb_Dxf.Size = New System.Drawing.Size(63, 17)
        Me.cb_Dxf.TabIndex = 33
        Me.cb_Dxf.Text = "mit DXF"
        Me.cb_Dxf.UseVisualStyleBackColor = True
        '
        'cb_Xls
        '
        Me.cb_Xls.BackColor = System.Drawing.Color.Transparent
        Me.cb_Xls.Location = New System.Drawing.Point(268, 37)
        Me.cb_Xls.Name = "cb_Xls"
        Me.cb_Xls.Size = New System.Drawing.Size(62, 17)
        Me.cb_Xls.TabIndex = 37
        Me.cb_Xls.Text = "mit XLS"
        Me.cb_Xls.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(10, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 19)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "DXF"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cb_PDF3D
        '
        Me.cb_PDF3D.BackColor = System.Drawing.Color.Transparent
        Me.cb_PDF3D.Location = New System.Drawing.Point(268, 87)
        Me.cb_PDF3D.Name = "cb_PDF3D"
        Me.cb_PDF3D.Size = New System.Drawing.Size(80, 17)
        Me.cb_PDF3D.TabIndex = 41
        Me.cb_PDF3D.Text = "mit 3D PDF"
        Me.cb_PDF3D.UseVisualStyleBackColor = True
        '
        'bt_ExPdf2D
        '
        Me.bt_ExPdf2D.BackColor = System.Drawing.Color.Transparent
        Me.bt_ExPdf2D.Location = New System.Drawing.Point(74, 10)
        Me.bt_ExPdf2D.Name = "bt_ExPdf2D"
        Me.bt_ExPdf2D.Size = New System.Drawing.Size(91, 19)
        Me.bt_ExPdf2D.TabIndex = 38
        Me.bt_ExPdf2D.Text = "Export"
        Me.bt_ExPdf2D.UseVisualStyleBackColor = True
        '
        'bt_ExDxf
        '
        Me.bt_ExDxf.BackColor = System.Drawing.Color.Transparent
        Me.bt_ExDxf.Location = New System.Drawing.Point(74, 35)
        Me.bt_ExDxf.Name = "bt_ExDxf"
        Me.bt_ExDxf.Size = New System.Drawing.Size(91, 19)
        Me.bt_ExDxf.TabIndex = 40
        Me.bt_ExDxf.Text = "Export"
        Me.bt_ExDxf.UseVisualStyleBackColor = True
        '
        'bt_ExStp
        '
        Me.bt_ExStp.BackColor = System.Drawing.Color.Transparent
        Me.bt_ExStp.Location = New System.Drawing.Point(74, 60)
        Me.bt_ExStp.Name = "bt_ExStp"
        Me.bt_ExStp.Size = New System.Drawing.Size(91, 19)
        Me.bt_ExStp.TabIndex = 39
        Me.bt_ExStp.Text = "Export"
        Me.bt_ExStp.UseVisualStyleBackColor = True
        '
        'VTabPage2
        '
        Me.VTabPage2.Controls.Add(Me.Label30)
        Me.VTabPage2.Controls.Add(Me.Label11)
        Me.VTabPage2.Controls.Add(Me.rtb_PdfRowKopieIAM)
        Me.VTabPage2.Controls.Add(Me.rtb_PdfHeadKopie)
        Me.VTabPage2.Controls.Add(Me.rtb_PdfRowKopieIDW)
        Me.VTabPage2.Controls.Add(Me.Label13)
        Me.VTabPage2.Controls.Add(Me.Label12)
        Me.VTabPage2.Controls.Add(Me.Label21)
        Me.VTabPage2.Controls.Add(Me.Label19)
        Me.VTabPage2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VTabPage2.Location = New System.Drawing.Point(4, 22)
        Me.VTabPage2.Name = "VTabPage2"
        Me.VTabPage2.Size = New System.Drawing.Size(630, 241)
        Me.VTabPage2.TabIndex = 4
        Me.VTabPage2.Text = "   Pfade für Export   "
        Me.VTabPage2.ToolTipText = "Pfade für Export "
        Me.VTabPage2.Visible = False
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Image = My.Resources.Resources.InventorViewRes_1
        Me.Label30.Location = New System.Drawing.Point(7, 170)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(24, 24)
        Me.Label30.TabIndex = 49
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(37, 152)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(189, 13)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "Dateiname für Stücklisten Position"
        '
        'rtb_PdfRowKopieIAM
        '
        Me.rtb_PdfRowKopieIAM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtb_PdfRowKopieIAM.Location = New System.Drawing.Point(37, 170)
        Me.rtb_PdfRowKopieIAM.Name = "rtb_PdfRowKopieIAM"
        Me.rtb_PdfRowKopieIAM.Size = New System.Drawing.Size(586, 45)
        Me.rtb_PdfRowKopieIAM.TabIndex = 48
        Me.rtb_PdfRowKopieIAM.Text = ""
        '
        'rtb_PdfHeadKopie
        '
        Me.rtb_PdfHeadKopie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtb_PdfHeadKopie.Location = New System.Drawing.Point(37, 32)
        Me.rtb_PdfHeadKopie.Name = "rtb_PdfHeadKopie"
        Me.rtb_PdfHeadKopie.Size = New System.Drawing.Size(586, 45)
        Me.rtb_PdfHeadKopie.TabIndex = 45
        Me.rtb_PdfHeadKopie.Text = ""
        '
        'rtb_PdfRowKopieIDW
        '
        Me.rtb_PdfRowKopieIDW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtb_PdfRowKopieIDW.Location = New System.Drawing.Point(37, 101)
        Me.rtb_PdfRowKopieIDW.Name = "rtb_PdfRowKopieIDW"
        Me.rtb_PdfRowKopieIDW.Size = New System.Drawing.Size(586, 45)
        Me.rtb_PdfRowKopieIDW.TabIndex = 44
        Me.rtb_PdfRowKopieIDW.Text = ""
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(37, 83)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(189, 13)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "Dateiname für Stücklisten Position"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(37, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(166, 14)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "Dateiname fürs Deckblatt "
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Image = My.Resources.Resources.InventorViewRes_3
        Me.Label21.Location = New System.Drawing.Point(7, 101)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(25, 24)
        Me.Label21.TabIndex = 48
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Image = My.Resources.Resources.InventorViewRes_3
        Me.Label19.Location = New System.Drawing.Point(7, 32)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 24)
        Me.Label19.TabIndex = 47
        '
        'bt_Main_BomIDW
        '
        Me.bt_Main_BomIDW.BackColor = System.Drawing.Color.Transparent
        Me.bt_Main_BomIDW.Location = New System.Drawing.Point(256, 35)
        Me.bt_Main_BomIDW.Name = "bt_Main_BomIDW"
        Me.bt_Main_BomIDW.Size = New System.Drawing.Size(96, 22)
        Me.bt_Main_BomIDW.TabIndex = 15
        Me.bt_Main_BomIDW.Text = "Print IDW"
        Me.bt_Main_BomIDW.UseVisualStyleBackColor = False
        '
        'cb_modPdf
        '
        Me.cb_modPdf.BackColor = System.Drawing.Color.Transparent
        Me.cb_modPdf.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_modPdf.ImageKey = "(Keine)"
        Me.cb_modPdf.Location = New System.Drawing.Point(12, 10)
        Me.cb_modPdf.Name = "cb_modPdf"
        Me.cb_modPdf.Size = New System.Drawing.Size(51, 19)
        Me.cb_modPdf.TabIndex = 11
        Me.cb_modPdf.Text = "aktiv"
        Me.cb_modPdf.UseVisualStyleBackColor = True
        '
        'tab_Conv
        '
        Me.tab_Conv.Controls.Add(Me.LinkLabel6)
        Me.tab_Conv.Controls.Add(Me.GroupBox6)
        Me.tab_Conv.Controls.Add(Me.GroupBox5)
        Me.tab_Conv.Controls.Add(Me.GroupBox4)
        Me.tab_Conv.Controls.Add(Me.GroupBox3)
        Me.tab_Conv.Controls.Add(Me.GroupBox2)
        Me.tab_Conv.Controls.Add(Me.GroupBox1)
        Me.tab_Conv.Controls.Add(Me.bt_CnvSetup)
        Me.tab_Conv.Controls.Add(Me.cb_modConvert)
        Me.tab_Conv.Controls.Add(Me.PictureBox12)
        Me.tab_Conv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Conv.Location = New System.Drawing.Point(4, 22)
        Me.tab_Conv.Name = "tab_Conv"
        Me.tab_Conv.Size = New System.Drawing.Size(1043, 525)
        Me.tab_Conv.TabIndex = 6
        Me.tab_Conv.Text = "   Konvertierung   "
        Me.tab_Conv.ToolTipText = "TabPage"
        Me.tab_Conv.Visible = False
        '
        'LinkLabel6
        '
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.Location = New System.Drawing.Point(69, 13)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel6.TabIndex = 78
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "Online Hilfe"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.PictureBox7)
        Me.GroupBox6.Controls.Add(Me.Button6)
        Me.GroupBox6.Controls.Add(Me.Button7)
        Me.GroupBox6.Location = New System.Drawing.Point(441, 216)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(196, 77)
        Me.GroupBox6.TabIndex = 31
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Präsentation ..."
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 20
        Me.PictureBox7.TabStop = False
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.ImageKey = "DtRes_10.ico"
        Me.Button6.Location = New System.Drawing.Point(62, 19)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(118, 25)
        Me.Button6.TabIndex = 0
        Me.Button6.Text = "Einzelschritt"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Enabled = False
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.ImageKey = "DtRes_10.ico"
        Me.Button7.Location = New System.Drawing.Point(62, 46)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(118, 25)
        Me.Button7.TabIndex = 1
        Me.Button7.Text = "Automatisch"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.PictureBox6)
        Me.GroupBox5.Controls.Add(Me.Button4)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Location = New System.Drawing.Point(223, 216)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(196, 77)
        Me.GroupBox5.TabIndex = 29
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Schweissbaugruppe ..."
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 20
        Me.PictureBox6.TabStop = False
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.ImageKey = "DtRes_5.ico"
        Me.Button4.Location = New System.Drawing.Point(62, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(118, 25)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Einzelschritt"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.ImageKey = "DtRes_5.ico"
        Me.Button5.Location = New System.Drawing.Point(62, 44)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(118, 25)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Automatisch"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.PictureBox8)
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Button3)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 216)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(196, 77)
        Me.GroupBox4.TabIndex = 32
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Bleche ..."
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 20
        Me.PictureBox8.TabStop = False
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.ImageKey = "DtRes_0.ico"
        Me.Button2.Location = New System.Drawing.Point(62, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(118, 25)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Einzelschritt"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.ImageKey = "DtRes_0.ico"
        Me.Button3.Location = New System.Drawing.Point(62, 44)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(118, 25)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Automatisch"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox9)
        Me.GroupBox3.Controls.Add(Me.bt_IdwAdm)
        Me.GroupBox3.Controls.Add(Me.bt_IdwUp)
        Me.GroupBox3.Location = New System.Drawing.Point(441, 133)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(196, 77)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Zeichnung ..."
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox9.TabIndex = 20
        Me.PictureBox9.TabStop = False
        '
        'bt_IdwAdm
        '
        Me.bt_IdwAdm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_IdwAdm.ImageKey = "DtRes_10.ico"
        Me.bt_IdwAdm.Location = New System.Drawing.Point(62, 19)
        Me.bt_IdwAdm.Name = "bt_IdwAdm"
        Me.bt_IdwAdm.Size = New System.Drawing.Size(118, 25)
        Me.bt_IdwAdm.TabIndex = 0
        Me.bt_IdwAdm.Text = "Einzelschritt"
        Me.bt_IdwAdm.UseVisualStyleBackColor = True
        '
        'bt_IdwUp
        '
        Me.bt_IdwUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_IdwUp.ImageKey = "DtRes_10.ico"
        Me.bt_IdwUp.Location = New System.Drawing.Point(62, 46)
        Me.bt_IdwUp.Name = "bt_IdwUp"
        Me.bt_IdwUp.Size = New System.Drawing.Size(118, 25)
        Me.bt_IdwUp.TabIndex = 1
        Me.bt_IdwUp.Text = "Automatisch"
        Me.bt_IdwUp.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox10)
        Me.GroupBox2.Controls.Add(Me.bt_IamAdm)
        Me.GroupBox2.Controls.Add(Me.bt_IamUp)
        Me.GroupBox2.Location = New System.Drawing.Point(223, 133)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(196, 77)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Baugruppe ..."
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 20
        Me.PictureBox10.TabStop = False
        '
        'bt_IamAdm
        '
        Me.bt_IamAdm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_IamAdm.ImageKey = "DtRes_5.ico"
        Me.bt_IamAdm.Location = New System.Drawing.Point(62, 19)
        Me.bt_IamAdm.Name = "bt_IamAdm"
        Me.bt_IamAdm.Size = New System.Drawing.Size(118, 25)
        Me.bt_IamAdm.TabIndex = 4
        Me.bt_IamAdm.Text = "Einzelschritt"
        Me.bt_IamAdm.UseVisualStyleBackColor = True
        '
        'bt_IamUp
        '
        Me.bt_IamUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_IamUp.ImageKey = "DtRes_5.ico"
        Me.bt_IamUp.Location = New System.Drawing.Point(62, 44)
        Me.bt_IamUp.Name = "bt_IamUp"
        Me.bt_IamUp.Size = New System.Drawing.Size(118, 25)
        Me.bt_IamUp.TabIndex = 5
        Me.bt_IamUp.Text = "Automatisch"
        Me.bt_IamUp.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox11)
        Me.GroupBox1.Controls.Add(Me.bt_IptAdm)
        Me.GroupBox1.Controls.Add(Me.bt_IptUp)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 133)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(196, 77)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bauteile ..."
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox11.TabIndex = 20
        Me.PictureBox11.TabStop = False
        '
        'bt_IptAdm
        '
        Me.bt_IptAdm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_IptAdm.ImageKey = "DtRes_0.ico"
        Me.bt_IptAdm.Location = New System.Drawing.Point(62, 19)
        Me.bt_IptAdm.Name = "bt_IptAdm"
        Me.bt_IptAdm.Size = New System.Drawing.Size(118, 25)
        Me.bt_IptAdm.TabIndex = 2
        Me.bt_IptAdm.Text = "Einzelschritt"
        Me.bt_IptAdm.UseVisualStyleBackColor = True
        '
        'bt_IptUp
        '
        Me.bt_IptUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_IptUp.ImageKey = "DtRes_0.ico"
        Me.bt_IptUp.Location = New System.Drawing.Point(62, 44)
        Me.bt_IptUp.Name = "bt_IptUp"
        Me.bt_IptUp.Size = New System.Drawing.Size(118, 25)
        Me.bt_IptUp.TabIndex = 3
        Me.bt_IptUp.Text = "Automatisch"
        Me.bt_IptUp.UseVisualStyleBackColor = True
        '
        'bt_CnvSetup
        '
        Me.bt_CnvSetup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_CnvSetup.ImageIndex = 5
        Me.bt_CnvSetup.Location = New System.Drawing.Point(100, 79)
        Me.bt_CnvSetup.Name = "bt_CnvSetup"
        Me.bt_CnvSetup.Size = New System.Drawing.Size(196, 25)
        Me.bt_CnvSetup.TabIndex = 23
        Me.bt_CnvSetup.Text = "Einstellungen"
        Me.bt_CnvSetup.UseVisualStyleBackColor = True
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(12, 65)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(53, 50)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox12.TabIndex = 26
        Me.PictureBox12.TabStop = False
        '
        'tab_Lang
        '
        Me.tab_Lang.Controls.Add(Me.LinkLabel7)
        Me.tab_Lang.Controls.Add(Me.cb_modLanguage)
        Me.tab_Lang.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Lang.Location = New System.Drawing.Point(4, 22)
        Me.tab_Lang.Name = "tab_Lang"
        Me.tab_Lang.Size = New System.Drawing.Size(1043, 525)
        Me.tab_Lang.TabIndex = 7
        Me.tab_Lang.Text = "   Sprache   "
        Me.tab_Lang.ToolTipText = "TabPage"
        Me.tab_Lang.Visible = False
        '
        'LinkLabel7
        '
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.Location = New System.Drawing.Point(69, 13)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel7.TabIndex = 78
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "Online Hilfe"
        '
        'cb_modLanguage
        '
        Me.cb_modLanguage.BackColor = System.Drawing.Color.Transparent
        Me.cb_modLanguage.ImageList = Me.ImageList1
        Me.cb_modLanguage.Location = New System.Drawing.Point(12, 11)
        Me.cb_modLanguage.Name = "cb_modLanguage"
        Me.cb_modLanguage.Size = New System.Drawing.Size(51, 17)
        Me.cb_modLanguage.TabIndex = 9
        Me.cb_modLanguage.Text = "aktiv"
        Me.cb_modLanguage.UseVisualStyleBackColor = True
        '
        'tab_Bibo
        '
        Me.tab_Bibo.Controls.Add(Me.Button1)
        Me.tab_Bibo.Controls.Add(Me.lb_Bibo_ReadOnly)
        Me.tab_Bibo.Controls.Add(Me.LinkLabel12)
        Me.tab_Bibo.Controls.Add(Me.tc_Bibo)
        Me.tab_Bibo.Controls.Add(Me.cb_modiParts)
        Me.tab_Bibo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Bibo.Location = New System.Drawing.Point(4, 22)
        Me.tab_Bibo.Name = "tab_Bibo"
        Me.tab_Bibo.Size = New System.Drawing.Size(1043, 525)
        Me.tab_Bibo.TabIndex = 8
        Me.tab_Bibo.Text = "Bibliotheken  "
        Me.tab_Bibo.ToolTipText = "TabPage"
        Me.tab_Bibo.Visible = False
        '
        'lb_Bibo_ReadOnly
        '
        Me.lb_Bibo_ReadOnly.AutoSize = True
        Me.lb_Bibo_ReadOnly.ForeColor = System.Drawing.Color.Black
        Me.lb_Bibo_ReadOnly.Location = New System.Drawing.Point(220, 12)
        Me.lb_Bibo_ReadOnly.Name = "lb_Bibo_ReadOnly"
        Me.lb_Bibo_ReadOnly.Size = New System.Drawing.Size(109, 13)
        Me.lb_Bibo_ReadOnly.TabIndex = 81
        Me.lb_Bibo_ReadOnly.Text = "Name der Datenbank"
        '
        'LinkLabel12
        '
        Me.LinkLabel12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel12.AutoSize = True
        Me.LinkLabel12.Location = New System.Drawing.Point(64, 13)
        Me.LinkLabel12.Name = "LinkLabel12"
        Me.LinkLabel12.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel12.TabIndex = 80
        Me.LinkLabel12.TabStop = True
        Me.LinkLabel12.Text = "Online Hilfe"
        '
        'tc_Bibo
        '
        Me.tc_Bibo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tc_Bibo.Controls.Add(Me.tc_Bibo_Tab)
        Me.tc_Bibo.Controls.Add(Me.tc_Bibo_Setup)
        Me.tc_Bibo.Controls.Add(Me.tc_Bibo_Default)
        Me.tc_Bibo.Controls.Add(Me.tc_Bibo_SQL)
        Me.tc_Bibo.Location = New System.Drawing.Point(3, 34)
        Me.tc_Bibo.Name = "tc_Bibo"
        Me.tc_Bibo.SelectedIndex = 0
        Me.tc_Bibo.Size = New System.Drawing.Size(1032, 488)
        Me.tc_Bibo.TabIndex = 32
        '
        'tc_Bibo_Tab
        '
        Me.tc_Bibo_Tab.Controls.Add(Me.LinkLabel8)
        Me.tc_Bibo_Tab.Controls.Add(Me.Edit_DB)
        Me.tc_Bibo_Tab.Controls.Add(Me.bt_ReadiParts)
        Me.tc_Bibo_Tab.Controls.Add(Me.bt_Import)
        Me.tc_Bibo_Tab.Controls.Add(Me.bt_Export)
        Me.tc_Bibo_Tab.Location = New System.Drawing.Point(4, 22)
        Me.tc_Bibo_Tab.Name = "tc_Bibo_Tab"
        Me.tc_Bibo_Tab.Padding = New System.Windows.Forms.Padding(3)
        Me.tc_Bibo_Tab.Size = New System.Drawing.Size(1024, 462)
        Me.tc_Bibo_Tab.TabIndex = 0
        Me.tc_Bibo_Tab.Text = "   Tabelle   "
        Me.tc_Bibo_Tab.UseVisualStyleBackColor = True
        '
        'LinkLabel8
        '
        Me.LinkLabel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.Location = New System.Drawing.Point(956, 13)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel8.TabIndex = 78
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Text = "Online Hilfe"
        '
        'Edit_DB
        '
        Me.Edit_DB.AllowUserToAddRows = False
        Me.Edit_DB.AllowUserToOrderColumns = True
        Me.Edit_DB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Edit_DB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Edit_DB.Location = New System.Drawing.Point(3, 32)
        Me.Edit_DB.Name = "Edit_DB"
        Me.Edit_DB.Size = New System.Drawing.Size(1015, 412)
        Me.Edit_DB.TabIndex = 21
        '
        'bt_ReadiParts
        '
        Me.bt_ReadiParts.Location = New System.Drawing.Point(6, 6)
        Me.bt_ReadiParts.Name = "bt_ReadiParts"
        Me.bt_ReadiParts.Size = New System.Drawing.Size(112, 20)
        Me.bt_ReadiParts.TabIndex = 30
        Me.bt_ReadiParts.Text = "Bauteile lesen"
        Me.bt_ReadiParts.UseVisualStyleBackColor = True
        '
        'bt_Import
        '
        Me.bt_Import.Enabled = False
        Me.bt_Import.Location = New System.Drawing.Point(242, 6)
        Me.bt_Import.Name = "bt_Import"
        Me.bt_Import.Size = New System.Drawing.Size(112, 20)
        Me.bt_Import.TabIndex = 29
        Me.bt_Import.Text = "Import von Excel"
        Me.bt_Import.UseVisualStyleBackColor = True
        '
        'bt_Export
        '
        Me.bt_Export.Location = New System.Drawing.Point(124, 6)
        Me.bt_Export.Name = "bt_Export"
        Me.bt_Export.Size = New System.Drawing.Size(112, 20)
        Me.bt_Export.TabIndex = 28
        Me.bt_Export.Text = "Export nach Excel"
        Me.bt_Export.UseVisualStyleBackColor = True
        '
        'tc_Bibo_Setup
        '
        Me.tc_Bibo_Setup.Controls.Add(Me.GroupBox14)
        Me.tc_Bibo_Setup.Location = New System.Drawing.Point(4, 22)
        Me.tc_Bibo_Setup.Name = "tc_Bibo_Setup"
        Me.tc_Bibo_Setup.Padding = New System.Windows.Forms.Padding(3)
        Me.tc_Bibo_Setup.Size = New System.Drawing.Size(1024, 462)
        Me.tc_Bibo_Setup.TabIndex = 1
        Me.tc_Bibo_Setup.Text = "   Einstellungen ...   "
        Me.tc_Bibo_Setup.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.bt_BiBoNeu)
        Me.GroupBox14.Controls.Add(Me.bt_BiBoSelect)
        Me.GroupBox14.Controls.Add(Me.PB_Helper)
        Me.GroupBox14.Controls.Add(Me.LinkLabel9)
        Me.GroupBox14.Controls.Add(Me.LinkLabel10)
        Me.GroupBox14.Controls.Add(Me.lb_EvalErgebnis)
        Me.GroupBox14.Controls.Add(Me.Label20)
        Me.GroupBox14.Controls.Add(Me.Label6)
        Me.GroupBox14.Controls.Add(Me.Label17)
        Me.GroupBox14.Controls.Add(Me.bt_Eval)
        Me.GroupBox14.Controls.Add(Me.tb_SearchInv)
        Me.GroupBox14.Controls.Add(Me.tb_Eval)
        Me.GroupBox14.Controls.Add(Me.tb_BibliotheksPfad)
        Me.GroupBox14.Controls.Add(Me.bt_GetPartRoot)
        Me.GroupBox14.Controls.Add(Me.tb_BibliotheksRoot)
        Me.GroupBox14.Controls.Add(Me.Label7)
        Me.GroupBox14.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(1006, 258)
        Me.GroupBox14.TabIndex = 32
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Allgemeines ..."
        '
        'bt_BiBoNeu
        '
        Me.bt_BiBoNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_BiBoNeu.Location = New System.Drawing.Point(846, 19)
        Me.bt_BiBoNeu.Name = "bt_BiBoNeu"
        Me.bt_BiBoNeu.Size = New System.Drawing.Size(41, 20)
        Me.bt_BiBoNeu.TabIndex = 81
        Me.bt_BiBoNeu.Text = "Neu"
        Me.bt_BiBoNeu.UseVisualStyleBackColor = True
        '
        'bt_BiBoSelect
        '
        Me.bt_BiBoSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_BiBoSelect.Location = New System.Drawing.Point(893, 19)
        Me.bt_BiBoSelect.Name = "bt_BiBoSelect"
        Me.bt_BiBoSelect.Size = New System.Drawing.Size(37, 20)
        Me.bt_BiBoSelect.TabIndex = 80
        Me.bt_BiBoSelect.Text = "..."
        Me.bt_BiBoSelect.UseVisualStyleBackColor = True
        '
        'PB_Helper
        '
        Me.PB_Helper.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Helper.ErrorImage = My.Resources.Resources.InventorViewRes_2
        Me.PB_Helper.InitialImage = My.Resources.Resources.InventorViewRes_2
        Me.PB_Helper.Location = New System.Drawing.Point(894, 48)
        Me.PB_Helper.Name = "PB_Helper"
        Me.PB_Helper.Size = New System.Drawing.Size(26, 18)
        Me.PB_Helper.TabIndex = 31
        Me.PB_Helper.TabStop = False
        Me.PB_Helper.Visible = False
        '
        'LinkLabel9
        '
        Me.LinkLabel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.Location = New System.Drawing.Point(936, 138)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel9.TabIndex = 78
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "Online Hilfe"
        '
        'LinkLabel10
        '
        Me.LinkLabel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel10.AutoSize = True
        Me.LinkLabel10.Location = New System.Drawing.Point(936, 20)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel10.TabIndex = 79
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Text = "Online Hilfe"
        '
        'lb_EvalErgebnis
        '
        Me.lb_EvalErgebnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_EvalErgebnis.Location = New System.Drawing.Point(85, 155)
        Me.lb_EvalErgebnis.Name = "lb_EvalErgebnis"
        Me.lb_EvalErgebnis.Size = New System.Drawing.Size(802, 62)
        Me.lb_EvalErgebnis.TabIndex = 28
        Me.lb_EvalErgebnis.Text = "................."
        Me.lb_EvalErgebnis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(3, 46)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 20)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "Suche"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 20)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Bauteil Basis"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(3, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 20)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "Datentabelle"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bt_Eval
        '
        Me.bt_Eval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Eval.Location = New System.Drawing.Point(893, 132)
        Me.bt_Eval.Name = "bt_Eval"
        Me.bt_Eval.Size = New System.Drawing.Size(37, 20)
        Me.bt_Eval.TabIndex = 26
        Me.bt_Eval.Text = "Test"
        Me.bt_Eval.UseVisualStyleBackColor = True
        '
        'tb_SearchInv
        '
        Me.tb_SearchInv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_SearchInv.Location = New System.Drawing.Point(85, 47)
        Me.tb_SearchInv.Multiline = True
        Me.tb_SearchInv.Name = "tb_SearchInv"
        Me.tb_SearchInv.Size = New System.Drawing.Size(802, 42)
        Me.tb_SearchInv.TabIndex = 27
        '
        'tb_Eval
        '
        Me.tb_Eval.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_Eval.Location = New System.Drawing.Point(85, 132)
        Me.tb_Eval.Name = "tb_Eval"
        Me.tb_Eval.Size = New System.Drawing.Size(802, 20)
        Me.tb_Eval.TabIndex = 25
        '
        'tb_BibliotheksPfad
        '
        Me.tb_BibliotheksPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_BibliotheksPfad.Location = New System.Drawing.Point(85, 19)
        Me.tb_BibliotheksPfad.Multiline = True
        Me.tb_BibliotheksPfad.Name = "tb_BibliotheksPfad"
        Me.tb_BibliotheksPfad.Size = New System.Drawing.Size(757, 20)
        Me.tb_BibliotheksPfad.TabIndex = 25
        '
        'bt_GetPartRoot
        '
        Me.bt_GetPartRoot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_GetPartRoot.Location = New System.Drawing.Point(893, 101)
        Me.bt_GetPartRoot.Name = "bt_GetPartRoot"
        Me.bt_GetPartRoot.Size = New System.Drawing.Size(37, 20)
        Me.bt_GetPartRoot.TabIndex = 27
        Me.bt_GetPartRoot.Text = "..."
        Me.bt_GetPartRoot.UseVisualStyleBackColor = True
        '
        'tb_BibliotheksRoot
        '
        Me.tb_BibliotheksRoot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_BibliotheksRoot.Location = New System.Drawing.Point(85, 101)
        Me.tb_BibliotheksRoot.Name = "tb_BibliotheksRoot"
        Me.tb_BibliotheksRoot.Size = New System.Drawing.Size(802, 20)
        Me.tb_BibliotheksRoot.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 131)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 20)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Eval"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tc_Bibo_Default
        '
        Me.tc_Bibo_Default.Controls.Add(Me.GroupBox7)
        Me.tc_Bibo_Default.Controls.Add(Me.GroupBox18)
        Me.tc_Bibo_Default.Controls.Add(Me.GroupBox17)
        Me.tc_Bibo_Default.Location = New System.Drawing.Point(4, 22)
        Me.tc_Bibo_Default.Name = "tc_Bibo_Default"
        Me.tc_Bibo_Default.Padding = New System.Windows.Forms.Padding(3)
        Me.tc_Bibo_Default.Size = New System.Drawing.Size(1024, 462)
        Me.tc_Bibo_Default.TabIndex = 2
        Me.tc_Bibo_Default.Text = "   Default Werte ...   "
        Me.tc_Bibo_Default.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.tb_BiboKopf)
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1006, 47)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Vorgabe für Bibliotheks Bauteile ..."
        '
        'tb_BiboKopf
        '
        Me.tb_BiboKopf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_BiboKopf.Location = New System.Drawing.Point(180, 19)
        Me.tb_BiboKopf.Name = "tb_BiboKopf"
        Me.tb_BiboKopf.Size = New System.Drawing.Size(820, 20)
        Me.tb_BiboKopf.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Darstellung im Browser"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox18
        '
        Me.GroupBox18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox18.Controls.Add(Me.tb_NormKopf)
        Me.GroupBox18.Controls.Add(Me.tb_NormPfad)
        Me.GroupBox18.Controls.Add(Me.Label27)
        Me.GroupBox18.Controls.Add(Me.Label29)
        Me.GroupBox18.Controls.Add(Me.tb_NormName)
        Me.GroupBox18.Controls.Add(Me.Label28)
        Me.GroupBox18.Location = New System.Drawing.Point(6, 182)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(1006, 104)
        Me.GroupBox18.TabIndex = 1
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Vorgabe für Norm iParts ..."
        '
        'tb_NormKopf
        '
        Me.tb_NormKopf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_NormKopf.Location = New System.Drawing.Point(180, 71)
        Me.tb_NormKopf.Name = "tb_NormKopf"
        Me.tb_NormKopf.Size = New System.Drawing.Size(820, 20)
        Me.tb_NormKopf.TabIndex = 11
        '
        'tb_NormPfad
        '
        Me.tb_NormPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_NormPfad.Location = New System.Drawing.Point(180, 19)
        Me.tb_NormPfad.Name = "tb_NormPfad"
        Me.tb_NormPfad.Size = New System.Drawing.Size(820, 20)
        Me.tb_NormPfad.TabIndex = 7
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 71)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(150, 20)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Darstellung im Browser"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(8, 19)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(148, 13)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "Pfad für Versionen (Varianten)"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb_NormName
        '
        Me.tb_NormName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_NormName.Location = New System.Drawing.Point(180, 45)
        Me.tb_NormName.Name = "tb_NormName"
        Me.tb_NormName.Size = New System.Drawing.Size(820, 20)
        Me.tb_NormName.TabIndex = 9
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(8, 45)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(150, 20)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "Dateiname für Versionen"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox17
        '
        Me.GroupBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox17.Controls.Add(Me.tb_CustomKopf)
        Me.GroupBox17.Controls.Add(Me.Label26)
        Me.GroupBox17.Controls.Add(Me.tb_CustomName)
        Me.GroupBox17.Controls.Add(Me.Label25)
        Me.GroupBox17.Controls.Add(Me.tb_CustomPfad)
        Me.GroupBox17.Controls.Add(Me.Label24)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 72)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(1006, 104)
        Me.GroupBox17.TabIndex = 0
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Vorgabe für benutzerdefinierte iParts ..."
        '
        'tb_CustomKopf
        '
        Me.tb_CustomKopf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_CustomKopf.Location = New System.Drawing.Point(180, 71)
        Me.tb_CustomKopf.Name = "tb_CustomKopf"
        Me.tb_CustomKopf.Size = New System.Drawing.Size(820, 20)
        Me.tb_CustomKopf.TabIndex = 5
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 71)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(150, 20)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Darstellung im Browser"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb_CustomName
        '
        Me.tb_CustomName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_CustomName.Location = New System.Drawing.Point(180, 45)
        Me.tb_CustomName.Name = "tb_CustomName"
        Me.tb_CustomName.Size = New System.Drawing.Size(820, 20)
        Me.tb_CustomName.TabIndex = 3
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(150, 20)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Dateiname für Versionen"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb_CustomPfad
        '
        Me.tb_CustomPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_CustomPfad.Location = New System.Drawing.Point(180, 19)
        Me.tb_CustomPfad.Name = "tb_CustomPfad"
        Me.tb_CustomPfad.Size = New System.Drawing.Size(820, 20)
        Me.tb_CustomPfad.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(148, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Pfad für Versionen (Varianten)"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tc_Bibo_SQL
        '
        Me.tc_Bibo_SQL.Controls.Add(Me.LinkLabel1)
        Me.tc_Bibo_SQL.Controls.Add(Me.bt_Go)
        Me.tc_Bibo_SQL.Controls.Add(Me.tb_SQL)
        Me.tc_Bibo_SQL.Controls.Add(Me.Label31)
        Me.tc_Bibo_SQL.Location = New System.Drawing.Point(4, 22)
        Me.tc_Bibo_SQL.Name = "tc_Bibo_SQL"
        Me.tc_Bibo_SQL.Padding = New System.Windows.Forms.Padding(3)
        Me.tc_Bibo_SQL.Size = New System.Drawing.Size(1024, 462)
        Me.tc_Bibo_SQL.TabIndex = 3
        Me.tc_Bibo_SQL.Text = "  SQL ...   "
        Me.tc_Bibo_SQL.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(956, 13)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 81
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(956, 7)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(61, 13)
        Me.LinkLabel1.TabIndex = 80
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Online Hilfe"
        '
        'bt_Go
        '
        Me.bt_Go.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_Go.BackColor = System.Drawing.Color.Transparent
        Me.bt_Go.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Go.ImageKey = "(Keine)"
        Me.bt_Go.Location = New System.Drawing.Point(3, 264)
        Me.bt_Go.Name = "bt_Go"
        Me.bt_Go.Size = New System.Drawing.Size(1019, 31)
        Me.bt_Go.TabIndex = 34
        Me.bt_Go.Text = "GO"
        Me.bt_Go.UseVisualStyleBackColor = True
        '
        'tb_SQL
        '
        Me.tb_SQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_SQL.Location = New System.Drawing.Point(3, 26)
        Me.tb_SQL.Multiline = True
        Me.tb_SQL.Name = "tb_SQL"
        Me.tb_SQL.Size = New System.Drawing.Size(1014, 202)
        Me.tb_SQL.TabIndex = 32
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(6, 3)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 20)
        Me.Label31.TabIndex = 33
        Me.Label31.Text = "SQL Script"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cb_modiParts
        '
        Me.cb_modiParts.BackColor = System.Drawing.Color.Transparent
        Me.cb_modiParts.ImageList = Me.ImageList1
        Me.cb_modiParts.Location = New System.Drawing.Point(12, 11)
        Me.cb_modiParts.Name = "cb_modiParts"
        Me.cb_modiParts.Size = New System.Drawing.Size(57, 17)
        Me.cb_modiParts.TabIndex = 10
        Me.cb_modiParts.Text = "aktiv"
        Me.cb_modiParts.UseVisualStyleBackColor = True
        '
        'bt_EditDB
        '
        Me.bt_EditDB.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bt_EditDB.Location = New System.Drawing.Point(408, 559)
        Me.bt_EditDB.Name = "bt_EditDB"
        Me.bt_EditDB.Size = New System.Drawing.Size(181, 31)
        Me.bt_EditDB.TabIndex = 22
        Me.bt_EditDB.Text = "edit DB"
        Me.bt_EditDB.UseVisualStyleBackColor = True
        '
        'bt_Ok
        '
        Me.bt_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_Ok.BackColor = System.Drawing.Color.Transparent
        Me.bt_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Ok.ImageKey = "dialog-ok-3.ico"
        Me.bt_Ok.ImageList = Me.ImageList1
        Me.bt_Ok.Location = New System.Drawing.Point(12, 559)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(169, 31)
        Me.bt_Ok.TabIndex = 16
        Me.bt_Ok.Text = "Ok"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'bt_Esc
        '
        Me.bt_Esc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Esc.BackColor = System.Drawing.Color.Transparent
        Me.bt_Esc.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Esc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Esc.ImageKey = "dialog-cancel-3.ico"
        Me.bt_Esc.ImageList = Me.ImageList1
        Me.bt_Esc.Location = New System.Drawing.Point(877, 559)
        Me.bt_Esc.Name = "bt_Esc"
        Me.bt_Esc.Size = New System.Drawing.Size(169, 31)
        Me.bt_Esc.TabIndex = 18
        Me.bt_Esc.Text = "Abbrechen"
        Me.bt_Esc.UseVisualStyleBackColor = True
        '
        'frm_Basis
        '
        Me.AcceptButton = Me.bt_Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Esc
        Me.ClientSize = New System.Drawing.Size(1052, 615)
        Me.Controls.Add(Me.bt_EditDB)
        Me.Controls.Add(Me.tab_Alle)
        Me.Controls.Add(Me.bt_Esc)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.bt_Ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Basis"
        Me.Text = "Setup Speed Up ..."
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.tab_Alle.ResumeLayout(False)
        Me.tab_Base.ResumeLayout(False)
        Me.tab_Base.PerformLayout()
        Me.gb_register.ResumeLayout(False)
        Me.gb_register.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.tab_Disable.ResumeLayout(False)
        Me.tab_Disable.PerformLayout()
        CType(Me.db_DisCmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Pdf.ResumeLayout(False)
        Me.tab_Pdf.PerformLayout()
        Me.VTabControl1.ResumeLayout(False)
        Me.VTabPage1.ResumeLayout(False)
        Me.VTabPage2.ResumeLayout(False)
        Me.tab_Conv.ResumeLayout(False)
        Me.tab_Conv.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Lang.ResumeLayout(False)
        Me.tab_Lang.PerformLayout()
        Me.tab_Bibo.ResumeLayout(False)
        Me.tab_Bibo.PerformLayout()
        Me.tc_Bibo.ResumeLayout(False)
        Me.tc_Bibo_Tab.ResumeLayout(False)
        Me.tc_Bibo_Tab.PerformLayout()
        CType(Me.Edit_DB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tc_Bibo_Setup.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        CType(Me.PB_Helper, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tc_Bibo_Default.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.tc_Bibo_SQL.ResumeLayout(False)
        Me.tc_Bibo_SQL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
