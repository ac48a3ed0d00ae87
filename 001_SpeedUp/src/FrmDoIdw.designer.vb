<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDoIdw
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDoIdw))
        Me.cb_PdfPrt = New System.Windows.Forms.ComboBox()
        Me.bt_ESC = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.gpBoxBom = New System.Windows.Forms.GroupBox()
        Me.cb_Flt_Comp = New System.Windows.Forms.ComboBox()
        Me.tb_Flt_Props = New System.Windows.Forms.TextBox()
        Me.cb_Flt_Props = New System.Windows.Forms.ComboBox()
        Me.rb_Flt_Keiner = New System.Windows.Forms.RadioButton()
        Me.rb_Flt_Select = New System.Windows.Forms.RadioButton()
        Me.rb_Flt_Prop = New System.Windows.Forms.RadioButton()
        Me.cb_StampZeil = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lb_StampRow = New System.Windows.Forms.Label()
        Me.lb_StampHead = New System.Windows.Forms.Label()
        Me.cb_StampKopf = New System.Windows.Forms.ComboBox()
        Me.cb_MitDXF = New System.Windows.Forms.CheckBox()
        Me.cb_MitXLS = New System.Windows.Forms.CheckBox()
        Me.cb_MitSTP = New System.Windows.Forms.CheckBox()
        Me.cb_ZusaFassen = New System.Windows.Forms.CheckBox()
        Me.cb_OpenFolder = New System.Windows.Forms.CheckBox()
        Me.cb_MitPDF3D = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.gpBoxBom.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cb_PdfPrt
        '
        Me.cb_PdfPrt.FormattingEnabled = True
        Me.cb_PdfPrt.Location = New System.Drawing.Point(6, 155)
        Me.cb_PdfPrt.Name = "cb_PdfPrt"
        Me.cb_PdfPrt.Size = New System.Drawing.Size(272, 21)
        Me.cb_PdfPrt.TabIndex = 0
        '
        'bt_ESC
        '
        Me.bt_ESC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_ESC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_ESC.ImageIndex = 0
        Me.bt_ESC.ImageList = Me.ImageList
        Me.bt_ESC.Location = New System.Drawing.Point(185, 332)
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
        '
        'bt_Ok
        '
        Me.bt_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Ok.ImageIndex = 1
        Me.bt_Ok.ImageList = Me.ImageList
        Me.bt_Ok.Location = New System.Drawing.Point(6, 332)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(90, 25)
        Me.bt_Ok.TabIndex = 2
        Me.bt_Ok.Text = "OK"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'gpBoxBom
        '
        Me.gpBoxBom.Controls.Add(Me.cb_Flt_Comp)
        Me.gpBoxBom.Controls.Add(Me.tb_Flt_Props)
        Me.gpBoxBom.Controls.Add(Me.cb_Flt_Props)
        Me.gpBoxBom.Controls.Add(Me.rb_Flt_Keiner)
        Me.gpBoxBom.Controls.Add(Me.rb_Flt_Select)
        Me.gpBoxBom.Controls.Add(Me.rb_Flt_Prop)
        Me.gpBoxBom.Location = New System.Drawing.Point(3, 3)
        Me.gpBoxBom.Name = "gpBoxBom"
        Me.gpBoxBom.Size = New System.Drawing.Size(275, 124)
        Me.gpBoxBom.TabIndex = 7
        Me.gpBoxBom.TabStop = False
        Me.gpBoxBom.Text = "Filter"
        '
        'cb_Flt_Comp
        '
        Me.cb_Flt_Comp.Enabled = False
        Me.cb_Flt_Comp.FormattingEnabled = True
        Me.cb_Flt_Comp.Location = New System.Drawing.Point(129, 62)
        Me.cb_Flt_Comp.Name = "cb_Flt_Comp"
        Me.cb_Flt_Comp.Size = New System.Drawing.Size(50, 21)
        Me.cb_Flt_Comp.TabIndex = 11
        '
        'tb_Flt_Props
        '
        Me.tb_Flt_Props.Enabled = False
        Me.tb_Flt_Props.Location = New System.Drawing.Point(185, 62)
        Me.tb_Flt_Props.Name = "tb_Flt_Props"
        Me.tb_Flt_Props.Size = New System.Drawing.Size(84, 20)
        Me.tb_Flt_Props.TabIndex = 10
        '
        'cb_Flt_Props
        '
        Me.cb_Flt_Props.Enabled = False
        Me.cb_Flt_Props.FormattingEnabled = True
        Me.cb_Flt_Props.Location = New System.Drawing.Point(24, 62)
        Me.cb_Flt_Props.Name = "cb_Flt_Props"
        Me.cb_Flt_Props.Size = New System.Drawing.Size(102, 21)
        Me.cb_Flt_Props.TabIndex = 9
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
        Me.rb_Flt_Select.Size = New System.Drawing.Size(110, 17)
        Me.rb_Flt_Select.TabIndex = 8
        Me.rb_Flt_Select.Text = "nach Auswahlliste"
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
        Me.rb_Flt_Prop.Text = "nach Property"
        Me.rb_Flt_Prop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_Flt_Prop.UseVisualStyleBackColor = True
        '
        'cb_StampZeil
        '
        Me.cb_StampZeil.FormattingEnabled = True
        Me.cb_StampZeil.Location = New System.Drawing.Point(6, 264)
        Me.cb_StampZeil.Name = "cb_StampZeil"
        Me.cb_StampZeil.Size = New System.Drawing.Size(272, 21)
        Me.cb_StampZeil.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "PDF-Druck Einstellungen"
        '
        'lb_StampRow
        '
        Me.lb_StampRow.AutoSize = True
        Me.lb_StampRow.Location = New System.Drawing.Point(3, 246)
        Me.lb_StampRow.Name = "lb_StampRow"
        Me.lb_StampRow.Size = New System.Drawing.Size(154, 13)
        Me.lb_StampRow.TabIndex = 11
        Me.lb_StampRow.Text = "PDF-Stempel - Stücklisten Pos."
        '
        'lb_StampHead
        '
        Me.lb_StampHead.AutoSize = True
        Me.lb_StampHead.Location = New System.Drawing.Point(3, 204)
        Me.lb_StampHead.Name = "lb_StampHead"
        Me.lb_StampHead.Size = New System.Drawing.Size(124, 13)
        Me.lb_StampHead.TabIndex = 13
        Me.lb_StampHead.Text = "PDF-Stempel - Deckblatt"
        '
        'cb_StampKopf
        '
        Me.cb_StampKopf.FormattingEnabled = True
        Me.cb_StampKopf.Location = New System.Drawing.Point(6, 222)
        Me.cb_StampKopf.Name = "cb_StampKopf"
        Me.cb_StampKopf.Size = New System.Drawing.Size(272, 21)
        Me.cb_StampKopf.TabIndex = 12
        '
        'cb_MitDXF
        '
        Me.cb_MitDXF.AutoSize = True
        Me.cb_MitDXF.Location = New System.Drawing.Point(6, 182)
        Me.cb_MitDXF.Name = "cb_MitDXF"
        Me.cb_MitDXF.Size = New System.Drawing.Size(66, 17)
        Me.cb_MitDXF.TabIndex = 14
        Me.cb_MitDXF.Text = "mit DXF "
        Me.cb_MitDXF.UseVisualStyleBackColor = True
        '
        'cb_MitXLS
        '
        Me.cb_MitXLS.AutoSize = True
        Me.cb_MitXLS.Location = New System.Drawing.Point(67, 182)
        Me.cb_MitXLS.Name = "cb_MitXLS"
        Me.cb_MitXLS.Size = New System.Drawing.Size(62, 17)
        Me.cb_MitXLS.TabIndex = 25
        Me.cb_MitXLS.Text = "mit XLS"
        Me.cb_MitXLS.UseVisualStyleBackColor = True
        '
        'cb_MitSTP
        '
        Me.cb_MitSTP.AutoSize = True
        Me.cb_MitSTP.Location = New System.Drawing.Point(132, 182)
        Me.cb_MitSTP.Name = "cb_MitSTP"
        Me.cb_MitSTP.Size = New System.Drawing.Size(63, 17)
        Me.cb_MitSTP.TabIndex = 24
        Me.cb_MitSTP.Text = "mit STP"
        Me.cb_MitSTP.UseVisualStyleBackColor = True
        '
        'cb_ZusaFassen
        '
        Me.cb_ZusaFassen.AutoSize = True
        Me.cb_ZusaFassen.Location = New System.Drawing.Point(9, 311)
        Me.cb_ZusaFassen.Name = "cb_ZusaFassen"
        Me.cb_ZusaFassen.Size = New System.Drawing.Size(216, 17)
        Me.cb_ZusaFassen.TabIndex = 28
        Me.cb_ZusaFassen.Text = "Alles in Deckblatt PDF zusammenfassen"
        Me.cb_ZusaFassen.UseVisualStyleBackColor = True
        Me.cb_ZusaFassen.Visible = False
        '
        'cb_OpenFolder
        '
        Me.cb_OpenFolder.AutoSize = True
        Me.cb_OpenFolder.Location = New System.Drawing.Point(9, 294)
        Me.cb_OpenFolder.Name = "cb_OpenFolder"
        Me.cb_OpenFolder.Size = New System.Drawing.Size(151, 17)
        Me.cb_OpenFolder.TabIndex = 27
        Me.cb_OpenFolder.Text = "Ordner nach Export öffnen"
        Me.cb_OpenFolder.UseVisualStyleBackColor = True
        '
        'cb_MitPDF3D
        '
        Me.cb_MitPDF3D.AutoSize = True
        Me.cb_MitPDF3D.Location = New System.Drawing.Point(195, 182)
        Me.cb_MitPDF3D.Name = "cb_MitPDF3D"
        Me.cb_MitPDF3D.Size = New System.Drawing.Size(80, 17)
        Me.cb_MitPDF3D.TabIndex = 29
        Me.cb_MitPDF3D.Text = "mit 3D PDF"
        Me.cb_MitPDF3D.UseVisualStyleBackColor = True
        Me.cb_MitPDF3D.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 365)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(284, 22)
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(119, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'FrmDoIdw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_ESC
        Me.ClientSize = New System.Drawing.Size(284, 387)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cb_MitPDF3D)
        Me.Controls.Add(Me.cb_ZusaFassen)
        Me.Controls.Add(Me.cb_OpenFolder)
        Me.Controls.Add(Me.cb_MitXLS)
        Me.Controls.Add(Me.cb_MitSTP)
        Me.Controls.Add(Me.cb_MitDXF)
        Me.Controls.Add(Me.lb_StampHead)
        Me.Controls.Add(Me.cb_StampKopf)
        Me.Controls.Add(Me.lb_StampRow)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cb_StampZeil)
        Me.Controls.Add(Me.gpBoxBom)
        Me.Controls.Add(Me.bt_Ok)
        Me.Controls.Add(Me.bt_ESC)
        Me.Controls.Add(Me.cb_PdfPrt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDoIdw"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Stücklistendruck aus Zeichnung ..."
        Me.gpBoxBom.ResumeLayout(False)
        Me.gpBoxBom.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
  Friend WithEvents cb_PdfPrt As System.Windows.Forms.ComboBox
  Friend WithEvents bt_ESC As System.Windows.Forms.Button
  Friend WithEvents bt_Ok As System.Windows.Forms.Button
  Friend WithEvents ImageList As System.Windows.Forms.ImageList
  Friend WithEvents gpBoxBom As System.Windows.Forms.GroupBox
  Friend WithEvents rb_Flt_Keiner As System.Windows.Forms.RadioButton
  Friend WithEvents rb_Flt_Select As System.Windows.Forms.RadioButton
  Friend WithEvents rb_Flt_Prop As System.Windows.Forms.RadioButton
  Friend WithEvents cb_StampZeil As System.Windows.Forms.ComboBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents lb_StampRow As System.Windows.Forms.Label
  Friend WithEvents tb_Flt_Props As System.Windows.Forms.TextBox
  Friend WithEvents cb_Flt_Props As System.Windows.Forms.ComboBox
  Friend WithEvents lb_StampHead As System.Windows.Forms.Label
  Friend WithEvents cb_StampKopf As System.Windows.Forms.ComboBox
  Friend WithEvents cb_MitDXF As System.Windows.Forms.CheckBox
  Friend WithEvents cb_Flt_Comp As System.Windows.Forms.ComboBox
  Friend WithEvents cb_MitXLS As System.Windows.Forms.CheckBox
  Friend WithEvents cb_MitSTP As System.Windows.Forms.CheckBox
  Friend WithEvents cb_ZusaFassen As System.Windows.Forms.CheckBox
  Friend WithEvents cb_OpenFolder As System.Windows.Forms.CheckBox
  Friend WithEvents cb_MitPDF3D As System.Windows.Forms.CheckBox
  Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
  Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel

End Class
