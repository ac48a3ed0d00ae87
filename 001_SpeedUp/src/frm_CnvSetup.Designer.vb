<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CnvSetup
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CnvSetup))
        Me.bt_ipt = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lb_ipt = New System.Windows.Forms.Label()
        Me.lb_idw = New System.Windows.Forms.Label()
        Me.bt_IDW = New System.Windows.Forms.Button()
        Me.lb_iam = New System.Windows.Forms.Label()
        Me.bt_iam = New System.Windows.Forms.Button()
        Me.bt_fertig = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cb_ConvKomplex = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.bt_iam_s = New System.Windows.Forms.Button()
        Me.lb_iam_s = New System.Windows.Forms.Label()
        Me.lb_ipt_s = New System.Windows.Forms.Label()
        Me.bt_ipt_s = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dg_Title = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dg_Border = New System.Windows.Forms.DataGridView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dg_Style = New System.Windows.Forms.DataGrid()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.dg_Layer = New System.Windows.Forms.DataGrid()
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.bt_Db = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dg_Title, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dg_Border, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dg_Style, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.dg_Layer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bt_ipt
        '
        Me.bt_ipt.ImageIndex = 0
        Me.bt_ipt.Location = New System.Drawing.Point(48, 14)
        Me.bt_ipt.Name = "bt_ipt"
        Me.bt_ipt.Size = New System.Drawing.Size(32, 18)
        Me.bt_ipt.TabIndex = 6
        Me.bt_ipt.Text = "..."
        Me.bt_ipt.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "DtRes_0.ico")
        Me.ImageList.Images.SetKeyName(1, "DtRes_5.ico")
        Me.ImageList.Images.SetKeyName(2, "DtRes_10.ico")
        '
        'lb_ipt
        '
        Me.lb_ipt.AutoSize = True
        Me.lb_ipt.Location = New System.Drawing.Point(96, 19)
        Me.lb_ipt.Name = "lb_ipt"
        Me.lb_ipt.Size = New System.Drawing.Size(24, 13)
        Me.lb_ipt.TabIndex = 7
        Me.lb_ipt.Text = "IPT"
        '
        'lb_idw
        '
        Me.lb_idw.AutoSize = True
        Me.lb_idw.Location = New System.Drawing.Point(91, 112)
        Me.lb_idw.Name = "lb_idw"
        Me.lb_idw.Size = New System.Drawing.Size(29, 13)
        Me.lb_idw.TabIndex = 9
        Me.lb_idw.Text = "IDW"
        '
        'bt_IDW
        '
        Me.bt_IDW.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_IDW.ImageIndex = 2
        Me.bt_IDW.Location = New System.Drawing.Point(48, 110)
        Me.bt_IDW.Name = "bt_IDW"
        Me.bt_IDW.Size = New System.Drawing.Size(32, 16)
        Me.bt_IDW.TabIndex = 8
        Me.bt_IDW.Text = "..."
        Me.bt_IDW.UseVisualStyleBackColor = True
        '
        'lb_iam
        '
        Me.lb_iam.AutoSize = True
        Me.lb_iam.Location = New System.Drawing.Point(91, 65)
        Me.lb_iam.Name = "lb_iam"
        Me.lb_iam.Size = New System.Drawing.Size(26, 13)
        Me.lb_iam.TabIndex = 11
        Me.lb_iam.Text = "IAM"
        '
        'bt_iam
        '
        Me.bt_iam.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_iam.ImageIndex = 1
        Me.bt_iam.Location = New System.Drawing.Point(48, 63)
        Me.bt_iam.Name = "bt_iam"
        Me.bt_iam.Size = New System.Drawing.Size(32, 16)
        Me.bt_iam.TabIndex = 10
        Me.bt_iam.Text = "..."
        Me.bt_iam.UseVisualStyleBackColor = True
        '
        'bt_fertig
        '
        Me.bt_fertig.Location = New System.Drawing.Point(527, 479)
        Me.bt_fertig.Name = "bt_fertig"
        Me.bt_fertig.Size = New System.Drawing.Size(162, 35)
        Me.bt_fertig.TabIndex = 14
        Me.bt_fertig.Text = "schließen"
        Me.bt_fertig.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 525)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(701, 22)
        Me.StatusStrip1.TabIndex = 17
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'cb_ConvKomplex
        '
        Me.cb_ConvKomplex.AutoSize = True
        Me.cb_ConvKomplex.Location = New System.Drawing.Point(10, 152)
        Me.cb_ConvKomplex.Name = "cb_ConvKomplex"
        Me.cb_ConvKomplex.Size = New System.Drawing.Size(108, 17)
        Me.cb_ConvKomplex.TabIndex = 18
        Me.cb_ConvKomplex.Text = "Komplexer Dialog"
        Me.cb_ConvKomplex.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox5)
        Me.GroupBox1.Controls.Add(Me.PictureBox4)
        Me.GroupBox1.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.bt_iam_s)
        Me.GroupBox1.Controls.Add(Me.lb_iam_s)
        Me.GroupBox1.Controls.Add(Me.lb_ipt_s)
        Me.GroupBox1.Controls.Add(Me.bt_ipt_s)
        Me.GroupBox1.Controls.Add(Me.lb_ipt)
        Me.GroupBox1.Controls.Add(Me.bt_IDW)
        Me.GroupBox1.Controls.Add(Me.lb_idw)
        Me.GroupBox1.Controls.Add(Me.bt_ipt)
        Me.GroupBox1.Controls.Add(Me.bt_iam)
        Me.GroupBox1.Controls.Add(Me.lb_iam)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(679, 139)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Vorlagen ..."
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(10, 110)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 20
        Me.PictureBox5.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(10, 62)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 19
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(10, 86)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 18
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(10, 40)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 17
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'bt_iam_s
        '
        Me.bt_iam_s.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_iam_s.ImageIndex = 1
        Me.bt_iam_s.Location = New System.Drawing.Point(48, 87)
        Me.bt_iam_s.Name = "bt_iam_s"
        Me.bt_iam_s.Size = New System.Drawing.Size(32, 16)
        Me.bt_iam_s.TabIndex = 14
        Me.bt_iam_s.Text = "..."
        Me.bt_iam_s.UseVisualStyleBackColor = True
        '
        'lb_iam_s
        '
        Me.lb_iam_s.AutoSize = True
        Me.lb_iam_s.Location = New System.Drawing.Point(91, 89)
        Me.lb_iam_s.Name = "lb_iam_s"
        Me.lb_iam_s.Size = New System.Drawing.Size(39, 13)
        Me.lb_iam_s.TabIndex = 15
        Me.lb_iam_s.Text = "IAM_S"
        '
        'lb_ipt_s
        '
        Me.lb_ipt_s.AutoSize = True
        Me.lb_ipt_s.Location = New System.Drawing.Point(91, 42)
        Me.lb_ipt_s.Name = "lb_ipt_s"
        Me.lb_ipt_s.Size = New System.Drawing.Size(43, 13)
        Me.lb_ipt_s.TabIndex = 13
        Me.lb_ipt_s.Text = "SHEET"
        '
        'bt_ipt_s
        '
        Me.bt_ipt_s.Location = New System.Drawing.Point(48, 40)
        Me.bt_ipt_s.Name = "bt_ipt_s"
        Me.bt_ipt_s.Size = New System.Drawing.Size(32, 16)
        Me.bt_ipt_s.TabIndex = 12
        Me.bt_ipt_s.Text = "..."
        Me.bt_ipt_s.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(10, 175)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(679, 298)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dg_Title)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(671, 272)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Schriftfelder"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dg_Title
        '
        Me.dg_Title.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_Title.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg_Title.Location = New System.Drawing.Point(3, 3)
        Me.dg_Title.MultiSelect = False
        Me.dg_Title.Name = "dg_Title"
        Me.dg_Title.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_Title.Size = New System.Drawing.Size(665, 266)
        Me.dg_Title.TabIndex = 17
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dg_Border)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(671, 272)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Rahmen"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dg_Border
        '
        Me.dg_Border.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_Border.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg_Border.Location = New System.Drawing.Point(3, 3)
        Me.dg_Border.MultiSelect = False
        Me.dg_Border.Name = "dg_Border"
        Me.dg_Border.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_Border.Size = New System.Drawing.Size(665, 266)
        Me.dg_Border.TabIndex = 16
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dg_Style)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(671, 272)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Stile"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dg_Style
        '
        Me.dg_Style.CaptionVisible = False
        Me.dg_Style.DataMember = ""
        Me.dg_Style.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg_Style.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dg_Style.Location = New System.Drawing.Point(3, 3)
        Me.dg_Style.Name = "dg_Style"
        Me.dg_Style.Size = New System.Drawing.Size(665, 266)
        Me.dg_Style.TabIndex = 3
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.dg_Layer)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(671, 272)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Layer"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'dg_Layer
        '
        Me.dg_Layer.CaptionVisible = False
        Me.dg_Layer.DataMember = ""
        Me.dg_Layer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg_Layer.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dg_Layer.Location = New System.Drawing.Point(3, 3)
        Me.dg_Layer.Name = "dg_Layer"
        Me.dg_Layer.Size = New System.Drawing.Size(665, 266)
        Me.dg_Layer.TabIndex = 4
        '
        'bt_Ok
        '
        Me.bt_Ok.Location = New System.Drawing.Point(10, 479)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(162, 35)
        Me.bt_Ok.TabIndex = 21
        Me.bt_Ok.Text = "OK"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'bt_Db
        '
        Me.bt_Db.Location = New System.Drawing.Point(299, 479)
        Me.bt_Db.Name = "bt_Db"
        Me.bt_Db.Size = New System.Drawing.Size(90, 35)
        Me.bt_Db.TabIndex = 31
        Me.bt_Db.Text = "DB"
        Me.bt_Db.UseVisualStyleBackColor = True
        '
        'frm_CnvSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(701, 547)
        Me.Controls.Add(Me.bt_Db)
        Me.Controls.Add(Me.bt_Ok)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cb_ConvKomplex)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.bt_fertig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_CnvSetup"
        Me.Text = "Einstellungen fürs Convert ..."
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dg_Title, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dg_Border, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dg_Style, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.dg_Layer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bt_ipt As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents lb_ipt As System.Windows.Forms.Label
    Friend WithEvents lb_idw As System.Windows.Forms.Label
    Friend WithEvents bt_IDW As System.Windows.Forms.Button
    Friend WithEvents lb_iam As System.Windows.Forms.Label
    Friend WithEvents bt_iam As System.Windows.Forms.Button
    Friend WithEvents bt_fertig As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cb_ConvKomplex As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_iam_s As System.Windows.Forms.Button
    Friend WithEvents lb_iam_s As System.Windows.Forms.Label
    Friend WithEvents lb_ipt_s As System.Windows.Forms.Label
    Friend WithEvents bt_ipt_s As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dg_Title As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dg_Border As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Private WithEvents dg_Style As System.Windows.Forms.DataGrid
    Private WithEvents dg_Layer As System.Windows.Forms.DataGrid
    Friend WithEvents bt_Ok As System.Windows.Forms.Button
    Friend WithEvents bt_Db As System.Windows.Forms.Button
End Class
