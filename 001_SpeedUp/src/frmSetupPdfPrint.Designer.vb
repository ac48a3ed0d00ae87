<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetupPdfPrint
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetupPdfPrint))
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tb_MediaBox = New System.Windows.Forms.TextBox()
        Me.tb_Name = New System.Windows.Forms.TextBox()
        Me.lbSet = New System.Windows.Forms.ListBox()
        Me.lbSatz = New System.Windows.Forms.ListBox()
        Me.bt_Esc = New System.Windows.Forms.Button()
        Me.bt_Save = New System.Windows.Forms.Button()
        Me.bt_Db = New System.Windows.Forms.Button()
        Me.tb_SatzName = New System.Windows.Forms.TextBox()
        Me.tb_Set = New System.Windows.Forms.TextBox()
        Me.bt_Add_Set = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cb_Rotate = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cb_Fit = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cb_Duplex = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cb_Collate = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cb_Orinatation = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cb_Quality = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cb_Color = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cb_Sheet = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cb_Printer = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bt_Del_Set = New System.Windows.Forms.Button()
        Me.SetBox = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.bt_PdfPrtSet_Forw = New System.Windows.Forms.Button()
        Me.bt_PdfPrtSet_Back = New System.Windows.Forms.Button()
        Me.bt_Add_Satz = New System.Windows.Forms.Button()
        Me.bt_Del_Satz = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SetBox.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.StatusStrip1.SuspendLayout
        Me.SuspendLayout
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "media-floppy-3.5-3.ico")
        Me.ImageList.Images.SetKeyName(1, "color-wheel.ico")
        Me.ImageList.Images.SetKeyName(2, "dialog-cancel-3.ico")
        Me.ImageList.Images.SetKeyName(3, "dialog-ok-3.ico")
        Me.ImageList.Images.SetKeyName(4, "list-add-4.ico")
        Me.ImageList.Images.SetKeyName(5, "list-remove-4.ico")
        Me.ImageList.Images.SetKeyName(6, "arrow-left.ico")
        Me.ImageList.Images.SetKeyName(7, "arrow-right.ico")
        Me.ImageList.Images.SetKeyName(8, "db.ico")
        '
        'tb_MediaBox
        '
        Me.tb_MediaBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_MediaBox.Location = New System.Drawing.Point(154, 54)
        Me.tb_MediaBox.Name = "tb_MediaBox"
        Me.tb_MediaBox.Size = New System.Drawing.Size(293, 20)
        Me.tb_MediaBox.TabIndex = 100
        Me.ToolTip.SetToolTip(Me.tb_MediaBox, "Blattgröße(n) für dieses SET - z.b. 0297_0210;0296_0215")
        '
        'tb_Name
        '
        Me.tb_Name.Location = New System.Drawing.Point(154, 28)
        Me.tb_Name.Name = "tb_Name"
        Me.tb_Name.Size = New System.Drawing.Size(293, 20)
        Me.tb_Name.TabIndex = 99
        Me.ToolTip.SetToolTip(Me.tb_Name, "Bezeichnung für das SET - z.b. ""Alles für A4 hoch""")
        '
        'lbSet
        '
        Me.lbSet.AllowDrop = true
        Me.lbSet.FormattingEnabled = true
        Me.lbSet.Location = New System.Drawing.Point(12, 24)
        Me.lbSet.Name = "lbSet"
        Me.lbSet.Size = New System.Drawing.Size(52, 186)
        Me.lbSet.TabIndex = 98
        Me.ToolTip.SetToolTip(Me.lbSet, "Zum hinzufügen weiterer Balttgrößen, lassen Sie hier eine PDF Datei mit Drag & Dr"& _
        "op fallen."&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Die enthaltenen Blattgrößen werden geprüf"& _
        "t und, wenn notwendig, hinzugefügt.")
        '
        'lbSatz
        '
        Me.lbSatz.AllowDrop = true
        Me.lbSatz.FormattingEnabled = true
        Me.lbSatz.Location = New System.Drawing.Point(489, 36)
        Me.lbSatz.Name = "lbSatz"
        Me.lbSatz.Size = New System.Drawing.Size(110, 225)
        Me.lbSatz.TabIndex = 62
        '
        'bt_Esc
        '
        Me.bt_Esc.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Esc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Esc.ImageIndex = 2
        Me.bt_Esc.ImageList = Me.ImageList
        Me.bt_Esc.Location = New System.Drawing.Point(340, 322)
        Me.bt_Esc.Name = "bt_Esc"
        Me.bt_Esc.Size = New System.Drawing.Size(90, 25)
        Me.bt_Esc.TabIndex = 65
        Me.bt_Esc.Text = "abbrechen"
        Me.bt_Esc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Esc.UseVisualStyleBackColor = true
        '
        'bt_Save
        '
        Me.bt_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Save.ImageIndex = 0
        Me.bt_Save.ImageList = Me.ImageList
        Me.bt_Save.Location = New System.Drawing.Point(15, 324)
        Me.bt_Save.Name = "bt_Save"
        Me.bt_Save.Size = New System.Drawing.Size(90, 25)
        Me.bt_Save.TabIndex = 64
        Me.bt_Save.Text = "speichern"
        Me.bt_Save.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Save.UseVisualStyleBackColor = true
        '
        'bt_Db
        '
        Me.bt_Db.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Db.ImageIndex = 8
        Me.bt_Db.ImageList = Me.ImageList
        Me.bt_Db.Location = New System.Drawing.Point(172, 325)
        Me.bt_Db.Name = "bt_Db"
        Me.bt_Db.Size = New System.Drawing.Size(90, 25)
        Me.bt_Db.TabIndex = 63
        Me.bt_Db.Text = "DB"
        Me.bt_Db.UseVisualStyleBackColor = true
        '
        'tb_SatzName
        '
        Me.tb_SatzName.Location = New System.Drawing.Point(6, -3)
        Me.tb_SatzName.Name = "tb_SatzName"
        Me.tb_SatzName.Size = New System.Drawing.Size(441, 20)
        Me.tb_SatzName.TabIndex = 96
        '
        'tb_Set
        '
        Me.tb_Set.Location = New System.Drawing.Point(154, 221)
        Me.tb_Set.Name = "tb_Set"
        Me.tb_Set.Size = New System.Drawing.Size(100, 20)
        Me.tb_Set.TabIndex = 123
        Me.tb_Set.Visible = false
        '
        'bt_Add_Set
        '
        Me.bt_Add_Set.ImageIndex = 4
        Me.bt_Add_Set.ImageList = Me.ImageList
        Me.bt_Add_Set.Location = New System.Drawing.Point(12, 221)
        Me.bt_Add_Set.Name = "bt_Add_Set"
        Me.bt_Add_Set.Size = New System.Drawing.Size(50, 25)
        Me.bt_Add_Set.TabIndex = 111
        Me.bt_Add_Set.UseVisualStyleBackColor = true
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.Location = New System.Drawing.Point(295, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "Drehen"
        '
        'cb_Rotate
        '
        Me.cb_Rotate.FormattingEnabled = true
        Me.cb_Rotate.Location = New System.Drawing.Point(370, 189)
        Me.cb_Rotate.Name = "cb_Rotate"
        Me.cb_Rotate.Size = New System.Drawing.Size(77, 21)
        Me.cb_Rotate.TabIndex = 110
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(295, 165)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 121
        Me.Label11.Text = "Einpassen"
        '
        'cb_Fit
        '
        Me.cb_Fit.FormattingEnabled = true
        Me.cb_Fit.Location = New System.Drawing.Point(370, 162)
        Me.cb_Fit.Name = "cb_Fit"
        Me.cb_Fit.Size = New System.Drawing.Size(77, 21)
        Me.cb_Fit.TabIndex = 108
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(294, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "Duplex"
        '
        'cb_Duplex
        '
        Me.cb_Duplex.FormattingEnabled = true
        Me.cb_Duplex.Location = New System.Drawing.Point(370, 135)
        Me.cb_Duplex.Name = "cb_Duplex"
        Me.cb_Duplex.Size = New System.Drawing.Size(77, 21)
        Me.cb_Duplex.TabIndex = 105
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(294, 110)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 119
        Me.Label9.Text = "Collate"
        '
        'cb_Collate
        '
        Me.cb_Collate.FormattingEnabled = true
        Me.cb_Collate.Location = New System.Drawing.Point(370, 107)
        Me.cb_Collate.Name = "cb_Collate"
        Me.cb_Collate.Size = New System.Drawing.Size(77, 21)
        Me.cb_Collate.TabIndex = 103
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(79, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "Ausrichtung"
        '
        'cb_Orinatation
        '
        Me.cb_Orinatation.FormattingEnabled = true
        Me.cb_Orinatation.Location = New System.Drawing.Point(154, 189)
        Me.cb_Orinatation.Name = "cb_Orinatation"
        Me.cb_Orinatation.Size = New System.Drawing.Size(102, 21)
        Me.cb_Orinatation.TabIndex = 109
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(79, 165)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = "Qualität"
        '
        'cb_Quality
        '
        Me.cb_Quality.FormattingEnabled = true
        Me.cb_Quality.Location = New System.Drawing.Point(154, 162)
        Me.cb_Quality.Name = "cb_Quality"
        Me.cb_Quality.Size = New System.Drawing.Size(102, 21)
        Me.cb_Quality.TabIndex = 106
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(79, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 116
        Me.Label6.Text = "Farbe"
        '
        'cb_Color
        '
        Me.cb_Color.FormattingEnabled = true
        Me.cb_Color.Location = New System.Drawing.Point(154, 135)
        Me.cb_Color.Name = "cb_Color"
        Me.cb_Color.Size = New System.Drawing.Size(102, 21)
        Me.cb_Color.TabIndex = 104
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(79, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 115
        Me.Label5.Text = "Blattgröße"
        '
        'cb_Sheet
        '
        Me.cb_Sheet.FormattingEnabled = true
        Me.cb_Sheet.Location = New System.Drawing.Point(154, 107)
        Me.cb_Sheet.Name = "cb_Sheet"
        Me.cb_Sheet.Size = New System.Drawing.Size(102, 21)
        Me.cb_Sheet.TabIndex = 102
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(79, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "Drucker"
        '
        'cb_Printer
        '
        Me.cb_Printer.FormattingEnabled = true
        Me.cb_Printer.Location = New System.Drawing.Point(154, 80)
        Me.cb_Printer.Name = "cb_Printer"
        Me.cb_Printer.Size = New System.Drawing.Size(293, 21)
        Me.cb_Printer.TabIndex = 101
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(79, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "Media Box(en)"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(79, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Bezeichnung"
        '
        'bt_Del_Set
        '
        Me.bt_Del_Set.ImageIndex = 5
        Me.bt_Del_Set.ImageList = Me.ImageList
        Me.bt_Del_Set.Location = New System.Drawing.Point(70, 221)
        Me.bt_Del_Set.Name = "bt_Del_Set"
        Me.bt_Del_Set.Size = New System.Drawing.Size(50, 25)
        Me.bt_Del_Set.TabIndex = 113
        Me.bt_Del_Set.UseVisualStyleBackColor = true
        '
        'SetBox
        '
        Me.SetBox.Controls.Add(Me.tb_Set)
        Me.SetBox.Controls.Add(Me.tb_SatzName)
        Me.SetBox.Controls.Add(Me.bt_Add_Set)
        Me.SetBox.Controls.Add(Me.Label12)
        Me.SetBox.Controls.Add(Me.cb_Rotate)
        Me.SetBox.Controls.Add(Me.Label11)
        Me.SetBox.Controls.Add(Me.cb_Fit)
        Me.SetBox.Controls.Add(Me.Label10)
        Me.SetBox.Controls.Add(Me.cb_Duplex)
        Me.SetBox.Controls.Add(Me.Label9)
        Me.SetBox.Controls.Add(Me.cb_Collate)
        Me.SetBox.Controls.Add(Me.Label8)
        Me.SetBox.Controls.Add(Me.cb_Orinatation)
        Me.SetBox.Controls.Add(Me.Label7)
        Me.SetBox.Controls.Add(Me.cb_Quality)
        Me.SetBox.Controls.Add(Me.Label6)
        Me.SetBox.Controls.Add(Me.cb_Color)
        Me.SetBox.Controls.Add(Me.Label5)
        Me.SetBox.Controls.Add(Me.cb_Sheet)
        Me.SetBox.Controls.Add(Me.Label4)
        Me.SetBox.Controls.Add(Me.cb_Printer)
        Me.SetBox.Controls.Add(Me.Label3)
        Me.SetBox.Controls.Add(Me.tb_MediaBox)
        Me.SetBox.Controls.Add(Me.Label2)
        Me.SetBox.Controls.Add(Me.bt_Del_Set)
        Me.SetBox.Controls.Add(Me.tb_Name)
        Me.SetBox.Controls.Add(Me.lbSet)
        Me.SetBox.Location = New System.Drawing.Point(3, 5)
        Me.SetBox.Name = "SetBox"
        Me.SetBox.Size = New System.Drawing.Size(459, 256)
        Me.SetBox.TabIndex = 124
        Me.SetBox.TabStop = false
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.bt_PdfPrtSet_Forw)
        Me.GroupBox2.Controls.Add(Me.bt_PdfPrtSet_Back)
        Me.GroupBox2.Controls.Add(Me.bt_Add_Satz)
        Me.GroupBox2.Controls.Add(Me.bt_Del_Satz)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 267)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(459, 51)
        Me.GroupBox2.TabIndex = 125
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Satzauswahl ..."
        '
        'bt_PdfPrtSet_Forw
        '
        Me.bt_PdfPrtSet_Forw.ImageIndex = 7
        Me.bt_PdfPrtSet_Forw.ImageList = Me.ImageList
        Me.bt_PdfPrtSet_Forw.Location = New System.Drawing.Point(337, 18)
        Me.bt_PdfPrtSet_Forw.Name = "bt_PdfPrtSet_Forw"
        Me.bt_PdfPrtSet_Forw.Size = New System.Drawing.Size(90, 25)
        Me.bt_PdfPrtSet_Forw.TabIndex = 99
        Me.bt_PdfPrtSet_Forw.UseVisualStyleBackColor = true
        '
        'bt_PdfPrtSet_Back
        '
        Me.bt_PdfPrtSet_Back.ImageIndex = 6
        Me.bt_PdfPrtSet_Back.ImageList = Me.ImageList
        Me.bt_PdfPrtSet_Back.Location = New System.Drawing.Point(12, 18)
        Me.bt_PdfPrtSet_Back.Name = "bt_PdfPrtSet_Back"
        Me.bt_PdfPrtSet_Back.Size = New System.Drawing.Size(90, 25)
        Me.bt_PdfPrtSet_Back.TabIndex = 98
        Me.bt_PdfPrtSet_Back.UseVisualStyleBackColor = true
        '
        'bt_Add_Satz
        '
        Me.bt_Add_Satz.ImageIndex = 4
        Me.bt_Add_Satz.ImageList = Me.ImageList
        Me.bt_Add_Satz.Location = New System.Drawing.Point(169, 18)
        Me.bt_Add_Satz.Name = "bt_Add_Satz"
        Me.bt_Add_Satz.Size = New System.Drawing.Size(50, 25)
        Me.bt_Add_Satz.TabIndex = 96
        Me.bt_Add_Satz.UseVisualStyleBackColor = true
        '
        'bt_Del_Satz
        '
        Me.bt_Del_Satz.ImageIndex = 5
        Me.bt_Del_Satz.ImageList = Me.ImageList
        Me.bt_Del_Satz.Location = New System.Drawing.Point(227, 18)
        Me.bt_Del_Satz.Name = "bt_Del_Satz"
        Me.bt_Del_Satz.Size = New System.Drawing.Size(50, 25)
        Me.bt_Del_Satz.TabIndex = 97
        Me.bt_Del_Satz.UseVisualStyleBackColor = true
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 354)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(466, 22)
        Me.StatusStrip1.TabIndex = 126
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'frmSetupPdfPrint
        '
        Me.AllowDrop = true
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Esc
        Me.ClientSize = New System.Drawing.Size(466, 376)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.SetBox)
        Me.Controls.Add(Me.bt_Esc)
        Me.Controls.Add(Me.bt_Save)
        Me.Controls.Add(Me.bt_Db)
        Me.Controls.Add(Me.lbSatz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmSetupPdfPrint"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setup PDF - Drucker Einstellungen"
        Me.SetBox.ResumeLayout(false)
        Me.SetBox.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList As ImageList
    Friend WithEvents lbSatz As ListBox
    Friend WithEvents bt_Esc As Button
    Friend WithEvents bt_Save As Button
    Friend WithEvents bt_Db As Button
    Friend WithEvents tb_SatzName As TextBox
    Friend WithEvents tb_Set As TextBox
    Friend WithEvents bt_Add_Set As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents cb_Rotate As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cb_Fit As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cb_Duplex As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cb_Collate As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cb_Orinatation As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cb_Quality As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cb_Color As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cb_Sheet As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cb_Printer As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents tb_MediaBox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents bt_Del_Set As Button
    Friend WithEvents tb_Name As TextBox
    Friend WithEvents lbSet As ListBox
    Friend WithEvents SetBox As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents bt_PdfPrtSet_Forw As Button
    Friend WithEvents bt_PdfPrtSet_Back As Button
    Friend WithEvents bt_Add_Satz As Button
    Friend WithEvents bt_Del_Satz As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
End Class
