<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Do_IAM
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Do_IAM))
        Me.cb_PdfPrt = New System.Windows.Forms.ComboBox()
        Me.bt_ESC = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.rb_ModelData = New System.Windows.Forms.RadioButton()
        Me.rb_Struktur = New System.Windows.Forms.RadioButton()
        Me.rb_PartOnly = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lb_BomAct = New System.Windows.Forms.Label()
        Me.pb_BomAct = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cb_Flt_Compa = New System.Windows.Forms.ComboBox()
        Me.tb_Flt_Props = New System.Windows.Forms.TextBox()
        Me.cb_Flt_Props = New System.Windows.Forms.ComboBox()
        Me.rb_Flt_Keiner = New System.Windows.Forms.RadioButton()
        Me.rb_Flt_Select = New System.Windows.Forms.RadioButton()
        Me.rb_Flt_Prop = New System.Windows.Forms.RadioButton()
        Me.cb_StampHead = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lb_StampHead = New System.Windows.Forms.Label()
        Me.cb_MitDXF = New System.Windows.Forms.CheckBox()
        Me.lb_StampRow = New System.Windows.Forms.Label()
        Me.cb_StampRow = New System.Windows.Forms.ComboBox()
        Me.cb_MitSTP = New System.Windows.Forms.CheckBox()
        Me.cb_MitXLS = New System.Windows.Forms.CheckBox()
        Me.cb_MitPDF3D = New System.Windows.Forms.CheckBox()
        Me.cb_OpenFolder = New System.Windows.Forms.CheckBox()
        Me.cb_ZusaFassen = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pb_BomAct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cb_PdfPrt
        '
        Me.cb_PdfPrt.FormattingEnabled = True
        Me.cb_PdfPrt.Location = New System.Drawing.Point(10, 240)
        Me.cb_PdfPrt.Name = "cb_PdfPrt"
        Me.cb_PdfPrt.Size = New System.Drawing.Size(275, 21)
        Me.cb_PdfPrt.TabIndex = 0
        '
        'bt_ESC
        '
        Me.bt_ESC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_ESC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_ESC.ImageIndex = 0
        Me.bt_ESC.ImageList = Me.ImageList
        Me.bt_ESC.Location = New System.Drawing.Point(195, 415)
        Me.bt_ESC.Name = "bt_ESC"
        Me.bt_ESC.Size = New System.Drawing.Size(90, 25)
        Me.bt_ESC.TabIndex = 1
        Me.bt_ESC.Text = "Abbrechen"
        Me.bt_ESC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_ESC.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "dialog-cancel-3.ico")
        Me.ImageList.Images.SetKeyName(1, "dialog-ok-3.ico")
        Me.ImageList.Images.SetKeyName(2, "stk1.bmp")
        Me.ImageList.Images.SetKeyName(3, "stk2.bmp")
        '
        'bt_Ok
        '
        Me.bt_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Ok.Enabled = False
        Me.bt_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Ok.ImageIndex = 1
        Me.bt_Ok.ImageList = Me.ImageList
        Me.bt_Ok.Location = New System.Drawing.Point(9, 415)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(90, 25)
        Me.bt_Ok.TabIndex = 2
        Me.bt_Ok.Text = "OK"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'rb_ModelData
        '
        Me.rb_ModelData.AutoSize = True
        Me.rb_ModelData.Checked = True
        Me.rb_ModelData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rb_ModelData.Location = New System.Drawing.Point(6, 19)
        Me.rb_ModelData.Name = "rb_ModelData"
        Me.rb_ModelData.Size = New System.Drawing.Size(107, 17)
        Me.rb_ModelData.TabIndex = 3
        Me.rb_ModelData.TabStop = True
        Me.rb_ModelData.Text = "        Modelldaten"
        Me.rb_ModelData.UseVisualStyleBackColor = True
        '
        'rb_Struktur
        '
        Me.rb_Struktur.AutoSize = True
        Me.rb_Struktur.Location = New System.Drawing.Point(7, 42)
        Me.rb_Struktur.Name = "rb_Struktur"
        Me.rb_Struktur.Size = New System.Drawing.Size(97, 17)
        Me.rb_Struktur.TabIndex = 4
        Me.rb_Struktur.TabStop = True
        Me.rb_Struktur.Text = "       Strukturiert"
        Me.rb_Struktur.UseVisualStyleBackColor = True
        '
        'rb_PartOnly
        '
        Me.rb_PartOnly.AutoSize = True
        Me.rb_PartOnly.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rb_PartOnly.Location = New System.Drawing.Point(7, 65)
        Me.rb_PartOnly.Name = "rb_PartOnly"
        Me.rb_PartOnly.Size = New System.Drawing.Size(104, 17)
        Me.rb_PartOnly.TabIndex = 5
        Me.rb_PartOnly.TabStop = True
        Me.rb_PartOnly.Text = "       Nur Bauteile"
        Me.rb_PartOnly.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lb_BomAct)
        Me.GroupBox1.Controls.Add(Me.pb_BomAct)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.rb_ModelData)
        Me.GroupBox1.Controls.Add(Me.rb_PartOnly)
        Me.GroupBox1.Controls.Add(Me.rb_Struktur)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 92)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Der Druck erfolgt mit ..."
        '
        'lb_BomAct
        '
        Me.lb_BomAct.AutoSize = True
        Me.lb_BomAct.Location = New System.Drawing.Point(159, 65)
        Me.lb_BomAct.Name = "lb_BomAct"
        Me.lb_BomAct.Size = New System.Drawing.Size(119, 13)
        Me.lb_BomAct.TabIndex = 9
        Me.lb_BomAct.Text = "Stückliste nicht aktuell !"
        '
        'pb_BomAct
        '
        Me.pb_BomAct.Image = CType(resources.GetObject("pb_BomAct.Image"), System.Drawing.Image)
        Me.pb_BomAct.Location = New System.Drawing.Point(201, 19)
        Me.pb_BomAct.Name = "pb_BomAct"
        Me.pb_BomAct.Size = New System.Drawing.Size(32, 32)
        Me.pb_BomAct.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_BomAct.TabIndex = 8
        Me.pb_BomAct.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(24, 66)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 43)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cb_Flt_Compa)
        Me.GroupBox2.Controls.Add(Me.tb_Flt_Props)
        Me.GroupBox2.Controls.Add(Me.cb_Flt_Props)
        Me.GroupBox2.Controls.Add(Me.rb_Flt_Keiner)
        Me.GroupBox2.Controls.Add(Me.rb_Flt_Select)
        Me.GroupBox2.Controls.Add(Me.rb_Flt_Prop)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 100)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(290, 116)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filter"
        '
        'cb_Flt_Compa
        '
        Me.cb_Flt_Compa.Enabled = False
        Me.cb_Flt_Compa.FormattingEnabled = True
        Me.cb_Flt_Compa.Location = New System.Drawing.Point(136, 62)
        Me.cb_Flt_Compa.Name = "cb_Flt_Compa"
        Me.cb_Flt_Compa.Size = New System.Drawing.Size(49, 21)
        Me.cb_Flt_Compa.TabIndex = 13
        '
        'tb_Flt_Props
        '
        Me.tb_Flt_Props.Enabled = False
        Me.tb_Flt_Props.Location = New System.Drawing.Point(189, 62)
        Me.tb_Flt_Props.Name = "tb_Flt_Props"
        Me.tb_Flt_Props.Size = New System.Drawing.Size(93, 20)
        Me.tb_Flt_Props.TabIndex = 12
        '
        'cb_Flt_Props
        '
        Me.cb_Flt_Props.Enabled = False
        Me.cb_Flt_Props.FormattingEnabled = True
        Me.cb_Flt_Props.Location = New System.Drawing.Point(22, 62)
        Me.cb_Flt_Props.Name = "cb_Flt_Props"
        Me.cb_Flt_Props.Size = New System.Drawing.Size(108, 21)
        Me.cb_Flt_Props.TabIndex = 11
        '
        'rb_Flt_Keiner
        '
        Me.rb_Flt_Keiner.AutoSize = True
        Me.rb_Flt_Keiner.Checked = True
        Me.rb_Flt_Keiner.Location = New System.Drawing.Point(6, 16)
        Me.rb_Flt_Keiner.Name = "rb_Flt_Keiner"
        Me.rb_Flt_Keiner.Size = New System.Drawing.Size(54, 17)
        Me.rb_Flt_Keiner.TabIndex = 6
        Me.rb_Flt_Keiner.TabStop = True
        Me.rb_Flt_Keiner.Text = "keiner"
        Me.rb_Flt_Keiner.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_Flt_Keiner.UseVisualStyleBackColor = True
        '
        'rb_Flt_Select
        '
        Me.rb_Flt_Select.AutoSize = True
        Me.rb_Flt_Select.Location = New System.Drawing.Point(6, 89)
        Me.rb_Flt_Select.Name = "rb_Flt_Select"
        Me.rb_Flt_Select.Size = New System.Drawing.Size(92, 17)
        Me.rb_Flt_Select.TabIndex = 8
        Me.rb_Flt_Select.TabStop = True
        Me.rb_Flt_Select.Text = "nach Auswahl"
        Me.rb_Flt_Select.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_Flt_Select.UseVisualStyleBackColor = True
        '
        'rb_Flt_Prop
        '
        Me.rb_Flt_Prop.AutoSize = True
        Me.rb_Flt_Prop.Location = New System.Drawing.Point(6, 39)
        Me.rb_Flt_Prop.Name = "rb_Flt_Prop"
        Me.rb_Flt_Prop.Size = New System.Drawing.Size(91, 17)
        Me.rb_Flt_Prop.TabIndex = 7
        Me.rb_Flt_Prop.TabStop = True
        Me.rb_Flt_Prop.Text = "nach Property"
        Me.rb_Flt_Prop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_Flt_Prop.UseVisualStyleBackColor = True
        '
        'cb_StampHead
        '
        Me.cb_StampHead.FormattingEnabled = True
        Me.cb_StampHead.Location = New System.Drawing.Point(10, 306)
        Me.cb_StampHead.Name = "cb_StampHead"
        Me.cb_StampHead.Size = New System.Drawing.Size(275, 21)
        Me.cb_StampHead.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 222)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "PDF-Druck Einstellungen"
        '
        'lb_StampHead
        '
        Me.lb_StampHead.AutoSize = True
        Me.lb_StampHead.Location = New System.Drawing.Point(7, 289)
        Me.lb_StampHead.Name = "lb_StampHead"
        Me.lb_StampHead.Size = New System.Drawing.Size(124, 13)
        Me.lb_StampHead.TabIndex = 11
        Me.lb_StampHead.Text = "PDF-Stempel - Deckblatt"
        '
        'cb_MitDXF
        '
        Me.cb_MitDXF.AutoSize = True
        Me.cb_MitDXF.Location = New System.Drawing.Point(10, 266)
        Me.cb_MitDXF.Name = "cb_MitDXF"
        Me.cb_MitDXF.Size = New System.Drawing.Size(66, 17)
        Me.cb_MitDXF.TabIndex = 15
        Me.cb_MitDXF.Text = "mit DXF "
        Me.cb_MitDXF.UseVisualStyleBackColor = True
        '
        'lb_StampRow
        '
        Me.lb_StampRow.AutoSize = True
        Me.lb_StampRow.Location = New System.Drawing.Point(6, 330)
        Me.lb_StampRow.Name = "lb_StampRow"
        Me.lb_StampRow.Size = New System.Drawing.Size(154, 13)
        Me.lb_StampRow.TabIndex = 17
        Me.lb_StampRow.Text = "PDF-Stempel - Stücklisten Pos."
        '
        'cb_StampRow
        '
        Me.cb_StampRow.FormattingEnabled = True
        Me.cb_StampRow.Location = New System.Drawing.Point(9, 348)
        Me.cb_StampRow.Name = "cb_StampRow"
        Me.cb_StampRow.Size = New System.Drawing.Size(276, 21)
        Me.cb_StampRow.TabIndex = 16
        '
        'cb_MitSTP
        '
        Me.cb_MitSTP.AutoSize = True
        Me.cb_MitSTP.Location = New System.Drawing.Point(139, 266)
        Me.cb_MitSTP.Name = "cb_MitSTP"
        Me.cb_MitSTP.Size = New System.Drawing.Size(63, 17)
        Me.cb_MitSTP.TabIndex = 22
        Me.cb_MitSTP.Text = "mit STP"
        Me.cb_MitSTP.UseVisualStyleBackColor = True
        '
        'cb_MitXLS
        '
        Me.cb_MitXLS.AutoSize = True
        Me.cb_MitXLS.Location = New System.Drawing.Point(71, 266)
        Me.cb_MitXLS.Name = "cb_MitXLS"
        Me.cb_MitXLS.Size = New System.Drawing.Size(62, 17)
        Me.cb_MitXLS.TabIndex = 23
        Me.cb_MitXLS.Text = "mit XLS"
        Me.cb_MitXLS.UseVisualStyleBackColor = True
        '
        'cb_MitPDF3D
        '
        Me.cb_MitPDF3D.AutoSize = True
        Me.cb_MitPDF3D.Location = New System.Drawing.Point(218, 266)
        Me.cb_MitPDF3D.Name = "cb_MitPDF3D"
        Me.cb_MitPDF3D.Size = New System.Drawing.Size(80, 17)
        Me.cb_MitPDF3D.TabIndex = 24
        Me.cb_MitPDF3D.Text = "mit 3D PDF"
        Me.cb_MitPDF3D.UseVisualStyleBackColor = True
        Me.cb_MitPDF3D.Visible = False
        '
        'cb_OpenFolder
        '
        Me.cb_OpenFolder.AutoSize = True
        Me.cb_OpenFolder.Location = New System.Drawing.Point(10, 375)
        Me.cb_OpenFolder.Name = "cb_OpenFolder"
        Me.cb_OpenFolder.Size = New System.Drawing.Size(151, 17)
        Me.cb_OpenFolder.TabIndex = 25
        Me.cb_OpenFolder.Text = "Ordner nach Export öffnen"
        Me.cb_OpenFolder.UseVisualStyleBackColor = True
        '
        'cb_ZusaFassen
        '
        Me.cb_ZusaFassen.AutoSize = True
        Me.cb_ZusaFassen.Location = New System.Drawing.Point(10, 392)
        Me.cb_ZusaFassen.Name = "cb_ZusaFassen"
        Me.cb_ZusaFassen.Size = New System.Drawing.Size(216, 17)
        Me.cb_ZusaFassen.TabIndex = 26
        Me.cb_ZusaFassen.Text = "Alles in Deckblatt PDF zusammenfassen"
        Me.cb_ZusaFassen.UseVisualStyleBackColor = True
        Me.cb_ZusaFassen.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 445)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(299, 22)
        Me.StatusStrip1.TabIndex = 27
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(119, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'frm_Do_IAM
        '
        Me.AcceptButton = Me.bt_Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_ESC
        Me.ClientSize = New System.Drawing.Size(299, 467)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cb_ZusaFassen)
        Me.Controls.Add(Me.cb_OpenFolder)
        Me.Controls.Add(Me.cb_MitPDF3D)
        Me.Controls.Add(Me.cb_MitXLS)
        Me.Controls.Add(Me.cb_MitSTP)
        Me.Controls.Add(Me.cb_MitDXF)
        Me.Controls.Add(Me.lb_StampRow)
        Me.Controls.Add(Me.cb_StampRow)
        Me.Controls.Add(Me.lb_StampHead)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cb_StampHead)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bt_Ok)
        Me.Controls.Add(Me.bt_ESC)
        Me.Controls.Add(Me.cb_PdfPrt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Do_IAM"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stücklistendruck aus Baugruppe ..."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pb_BomAct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cb_PdfPrt As ComboBox
    Friend WithEvents bt_ESC As Button
    Friend WithEvents bt_Ok As Button
    Friend WithEvents rb_ModelData As RadioButton
    Friend WithEvents rb_Struktur As RadioButton
    Friend WithEvents rb_PartOnly As RadioButton
    Friend WithEvents ImageList As ImageList
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rb_Flt_Keiner As RadioButton
    Friend WithEvents rb_Flt_Select As RadioButton
    Friend WithEvents rb_Flt_Prop As RadioButton
    Friend WithEvents cb_StampHead As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lb_StampHead As Label
    Friend WithEvents tb_Flt_Props As TextBox
    Friend WithEvents cb_Flt_Props As ComboBox
    Friend WithEvents cb_Flt_Compa As ComboBox
    Friend WithEvents cb_MitDXF As CheckBox
    Friend WithEvents lb_StampRow As Label
    Friend WithEvents cb_StampRow As ComboBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents pb_BomAct As PictureBox
    Friend WithEvents lb_BomAct As Label
    Friend WithEvents cb_MitSTP As CheckBox
    Friend WithEvents cb_MitXLS As CheckBox
    Friend WithEvents cb_MitPDF3D As CheckBox
    Friend WithEvents cb_OpenFolder As CheckBox
    Friend WithEvents cb_ZusaFassen As CheckBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
End Class
