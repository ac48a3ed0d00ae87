<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SetupStamps
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose (ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SetupStamps))
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lbSatz = New System.Windows.Forms.ListBox()
        Me.bt_Color = New System.Windows.Forms.Button()
        Me.tb_Name = New System.Windows.Forms.TextBox()
        Me.tb_MediaBox = New System.Windows.Forms.TextBox()
        Me.lbSet = New System.Windows.Forms.ListBox()
        Me.bt_Esc = New System.Windows.Forms.Button()
        Me.bt_Save = New System.Windows.Forms.Button()
        Me.bt_Db = New System.Windows.Forms.Button()
        Me.bt_Add_Satz = New System.Windows.Forms.Button()
        Me.bt_Del_Satz = New System.Windows.Forms.Button()
        Me.bt_Add_Set = New System.Windows.Forms.Button()
        Me.tb_Y = New System.Windows.Forms.TextBox()
        Me.tb_X = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bt_Del_Set = New System.Windows.Forms.Button()
        Me.rtb_Edit = New System.Windows.Forms.RichTextBox()
        Me.SetBox = New System.Windows.Forms.GroupBox()
        Me.cb_Software = New System.Windows.Forms.ComboBox()
        Me.lbPreView = New System.Windows.Forms.Label()
        Me.tb_Size = New System.Windows.Forms.TextBox()
        Me.tb_Faktor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.bt_PreView = New System.Windows.Forms.Button()
        Me.tb_SatzName = New System.Windows.Forms.TextBox()
        Me.bt_StampSet_Back = New System.Windows.Forms.Button()
        Me.bt_StampSet_Forw = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SetBox.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0,"media-floppy-3.5-3.ico")
        Me.ImageList.Images.SetKeyName(1,"color-wheel.ico")
        Me.ImageList.Images.SetKeyName(2,"dialog-cancel-3.ico")
        Me.ImageList.Images.SetKeyName(3,"dialog-ok-3.ico")
        Me.ImageList.Images.SetKeyName(4,"list-add-4.ico")
        Me.ImageList.Images.SetKeyName(5,"list-remove-4.ico")
        Me.ImageList.Images.SetKeyName(6,"arrow-left.ico")
        Me.ImageList.Images.SetKeyName(7,"arrow-right.ico")
        '
        'lbSatz
        '
        Me.lbSatz.AllowDrop = true
        Me.lbSatz.FormattingEnabled = true
        Me.lbSatz.Location = New System.Drawing.Point(765, 31)
        Me.lbSatz.Name = "lbSatz"
        Me.lbSatz.Size = New System.Drawing.Size(123, 290)
        Me.lbSatz.TabIndex = 35
        Me.ToolTip.SetToolTip(Me.lbSatz, "Zum hinzufügen weiterer Balttgrößen, lassen Sie hier eine PDF Datei mit Drag & D"& _ 
        "rop fallen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Die enthaltenen Blattgrößen werden geprüft und, wenn notwendig, hi"& _ 
        "nzugefügt.")
        '
        'bt_Color
        '
        Me.bt_Color.ImageIndex = 1
        Me.bt_Color.ImageList = Me.ImageList
        Me.bt_Color.Location = New System.Drawing.Point(153, 319)
        Me.bt_Color.Name = "bt_Color"
        Me.bt_Color.Size = New System.Drawing.Size(26, 22)
        Me.bt_Color.TabIndex = 45
        Me.ToolTip.SetToolTip(Me.bt_Color, "Hilfe zur Ermittlung von Farbwerten ")
        Me.bt_Color.UseVisualStyleBackColor = true
        '
        'tb_Name
        '
        Me.tb_Name.Location = New System.Drawing.Point(153, 39)
        Me.tb_Name.Name = "tb_Name"
        Me.tb_Name.Size = New System.Drawing.Size(446, 20)
        Me.tb_Name.TabIndex = 40
        Me.ToolTip.SetToolTip(Me.tb_Name, "Bezeichnung für das SET - z.b. ""Alles für A4 hoch""")
        '
        'tb_MediaBox
        '
        Me.tb_MediaBox.Location = New System.Drawing.Point(153, 65)
        Me.tb_MediaBox.Name = "tb_MediaBox"
        Me.tb_MediaBox.Size = New System.Drawing.Size(446, 20)
        Me.tb_MediaBox.TabIndex = 117
        Me.ToolTip.SetToolTip(Me.tb_MediaBox, "Blattgröße(n) für dieses SET - z.b. 0297_0210;0296_0215")
        '
        'lbSet
        '
        Me.lbSet.AllowDrop = true
        Me.lbSet.FormattingEnabled = true
        Me.lbSet.Location = New System.Drawing.Point(7, 26)
        Me.lbSet.Name = "lbSet"
        Me.lbSet.Size = New System.Drawing.Size(52, 290)
        Me.lbSet.TabIndex = 39
        '
        'bt_Esc
        '
        Me.bt_Esc.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Esc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Esc.ImageIndex = 2
        Me.bt_Esc.ImageList = Me.ImageList
        Me.bt_Esc.Location = New System.Drawing.Point(514, 413)
        Me.bt_Esc.Name = "bt_Esc"
        Me.bt_Esc.Size = New System.Drawing.Size(90, 25)
        Me.bt_Esc.TabIndex = 32
        Me.bt_Esc.Text = "abbrechen"
        Me.bt_Esc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Esc.UseVisualStyleBackColor = true
        '
        'bt_Save
        '
        Me.bt_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Save.ImageIndex = 0
        Me.bt_Save.ImageList = Me.ImageList
        Me.bt_Save.Location = New System.Drawing.Point(12, 413)
        Me.bt_Save.Name = "bt_Save"
        Me.bt_Save.Size = New System.Drawing.Size(90, 25)
        Me.bt_Save.TabIndex = 31
        Me.bt_Save.Text = "speichern"
        Me.bt_Save.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Save.UseVisualStyleBackColor = true
        '
        'bt_Db
        '
        Me.bt_Db.Location = New System.Drawing.Point(243, 414)
        Me.bt_Db.Name = "bt_Db"
        Me.bt_Db.Size = New System.Drawing.Size(90, 25)
        Me.bt_Db.TabIndex = 30
        Me.bt_Db.Text = "DB"
        Me.bt_Db.UseVisualStyleBackColor = true
        '
        'bt_Add_Satz
        '
        Me.bt_Add_Satz.ImageIndex = 4
        Me.bt_Add_Satz.ImageList = Me.ImageList
        Me.bt_Add_Satz.Location = New System.Drawing.Point(223, 15)
        Me.bt_Add_Satz.Name = "bt_Add_Satz"
        Me.bt_Add_Satz.Size = New System.Drawing.Size(52, 25)
        Me.bt_Add_Satz.TabIndex = 37
        Me.bt_Add_Satz.UseVisualStyleBackColor = true
        '
        'bt_Del_Satz
        '
        Me.bt_Del_Satz.ImageIndex = 5
        Me.bt_Del_Satz.ImageList = Me.ImageList
        Me.bt_Del_Satz.Location = New System.Drawing.Point(295, 15)
        Me.bt_Del_Satz.Name = "bt_Del_Satz"
        Me.bt_Del_Satz.Size = New System.Drawing.Size(52, 25)
        Me.bt_Del_Satz.TabIndex = 36
        Me.bt_Del_Satz.UseVisualStyleBackColor = true
        '
        'bt_Add_Set
        '
        Me.bt_Add_Set.ImageIndex = 4
        Me.bt_Add_Set.ImageList = Me.ImageList
        Me.bt_Add_Set.Location = New System.Drawing.Point(7, 319)
        Me.bt_Add_Set.Name = "bt_Add_Set"
        Me.bt_Add_Set.Size = New System.Drawing.Size(52, 22)
        Me.bt_Add_Set.TabIndex = 50
        Me.bt_Add_Set.UseVisualStyleBackColor = true
        '
        'tb_Y
        '
        Me.tb_Y.Location = New System.Drawing.Point(225, 91)
        Me.tb_Y.Name = "tb_Y"
        Me.tb_Y.Size = New System.Drawing.Size(63, 20)
        Me.tb_Y.TabIndex = 42
        '
        'tb_X
        '
        Me.tb_X.Location = New System.Drawing.Point(153, 91)
        Me.tb_X.Name = "tb_X"
        Me.tb_X.Size = New System.Drawing.Size(66, 20)
        Me.tb_X.TabIndex = 41
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(75, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Startpunkt "
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(75, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Stempel"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(75, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Bezeichnung"
        '
        'bt_Del_Set
        '
        Me.bt_Del_Set.ImageIndex = 5
        Me.bt_Del_Set.ImageList = Me.ImageList
        Me.bt_Del_Set.Location = New System.Drawing.Point(78, 319)
        Me.bt_Del_Set.Name = "bt_Del_Set"
        Me.bt_Del_Set.Size = New System.Drawing.Size(52, 22)
        Me.bt_Del_Set.TabIndex = 44
        Me.bt_Del_Set.UseVisualStyleBackColor = true
        '
        'rtb_Edit
        '
        Me.rtb_Edit.Location = New System.Drawing.Point(78, 133)
        Me.rtb_Edit.Name = "rtb_Edit"
        Me.rtb_Edit.Size = New System.Drawing.Size(521, 180)
        Me.rtb_Edit.TabIndex = 43
        Me.rtb_Edit.Text = ""
        '
        'SetBox
        '
        Me.SetBox.Controls.Add(Me.cb_Software)
        Me.SetBox.Controls.Add(Me.lbPreView)
        Me.SetBox.Controls.Add(Me.tb_Size)
        Me.SetBox.Controls.Add(Me.tb_Name)
        Me.SetBox.Controls.Add(Me.tb_MediaBox)
        Me.SetBox.Controls.Add(Me.tb_X)
        Me.SetBox.Controls.Add(Me.tb_Y)
        Me.SetBox.Controls.Add(Me.tb_Faktor)
        Me.SetBox.Controls.Add(Me.Label1)
        Me.SetBox.Controls.Add(Me.Label5)
        Me.SetBox.Controls.Add(Me.bt_PreView)
        Me.SetBox.Controls.Add(Me.tb_SatzName)
        Me.SetBox.Controls.Add(Me.bt_Add_Set)
        Me.SetBox.Controls.Add(Me.Label4)
        Me.SetBox.Controls.Add(Me.bt_Color)
        Me.SetBox.Controls.Add(Me.Label3)
        Me.SetBox.Controls.Add(Me.Label2)
        Me.SetBox.Controls.Add(Me.bt_Del_Set)
        Me.SetBox.Controls.Add(Me.rtb_Edit)
        Me.SetBox.Controls.Add(Me.lbSet)
        Me.SetBox.Location = New System.Drawing.Point(5, 8)
        Me.SetBox.Name = "SetBox"
        Me.SetBox.Size = New System.Drawing.Size(608, 345)
        Me.SetBox.TabIndex = 51
        Me.SetBox.TabStop = false
        Me.SetBox.Text = "GroupBox1"
        '
        'cb_Software
        '
        Me.cb_Software.FormattingEnabled = true
        Me.cb_Software.Items.AddRange(New Object() {"CAD_VIEWER", "SPEEDUP"})
        Me.cb_Software.Location = New System.Drawing.Point(488, 321)
        Me.cb_Software.Name = "cb_Software"
        Me.cb_Software.Size = New System.Drawing.Size(111, 21)
        Me.cb_Software.TabIndex = 120
        Me.cb_Software.Text = "SPEEDUP"
        '
        'lbPreView
        '
        Me.lbPreView.AllowDrop = true
        Me.lbPreView.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbPreView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbPreView.Location = New System.Drawing.Point(294, 320)
        Me.lbPreView.Name = "lbPreView"
        Me.lbPreView.Size = New System.Drawing.Size(91, 22)
        Me.lbPreView.TabIndex = 119
        Me.lbPreView.Text = "Preview"
        Me.lbPreView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tb_Size
        '
        Me.tb_Size.Location = New System.Drawing.Point(186, 321)
        Me.tb_Size.Name = "tb_Size"
        Me.tb_Size.Size = New System.Drawing.Size(102, 20)
        Me.tb_Size.TabIndex = 118
        Me.tb_Size.Visible = false
        '
        'tb_Faktor
        '
        Me.tb_Faktor.Location = New System.Drawing.Point(367, 91)
        Me.tb_Faktor.Name = "tb_Faktor"
        Me.tb_Faktor.Size = New System.Drawing.Size(63, 20)
        Me.tb_Faktor.TabIndex = 115
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(324, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "Faktor"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(75, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Media Box(en)"
        '
        'bt_PreView
        '
        Me.bt_PreView.Location = New System.Drawing.Point(391, 319)
        Me.bt_PreView.Name = "bt_PreView"
        Me.bt_PreView.Size = New System.Drawing.Size(90, 22)
        Me.bt_PreView.TabIndex = 98
        Me.bt_PreView.Text = "Preview"
        Me.bt_PreView.UseVisualStyleBackColor = true
        Me.bt_PreView.Visible = false
        '
        'tb_SatzName
        '
        Me.tb_SatzName.Location = New System.Drawing.Point(6, 2)
        Me.tb_SatzName.Name = "tb_SatzName"
        Me.tb_SatzName.Size = New System.Drawing.Size(593, 20)
        Me.tb_SatzName.TabIndex = 97
        '
        'bt_StampSet_Back
        '
        Me.bt_StampSet_Back.ImageIndex = 6
        Me.bt_StampSet_Back.ImageList = Me.ImageList
        Me.bt_StampSet_Back.Location = New System.Drawing.Point(7, 15)
        Me.bt_StampSet_Back.Name = "bt_StampSet_Back"
        Me.bt_StampSet_Back.Size = New System.Drawing.Size(90, 25)
        Me.bt_StampSet_Back.TabIndex = 52
        Me.bt_StampSet_Back.UseVisualStyleBackColor = true
        '
        'bt_StampSet_Forw
        '
        Me.bt_StampSet_Forw.ImageIndex = 7
        Me.bt_StampSet_Forw.ImageList = Me.ImageList
        Me.bt_StampSet_Forw.Location = New System.Drawing.Point(509, 15)
        Me.bt_StampSet_Forw.Name = "bt_StampSet_Forw"
        Me.bt_StampSet_Forw.Size = New System.Drawing.Size(90, 25)
        Me.bt_StampSet_Forw.TabIndex = 53
        Me.bt_StampSet_Forw.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.bt_StampSet_Forw)
        Me.GroupBox1.Controls.Add(Me.bt_StampSet_Back)
        Me.GroupBox1.Controls.Add(Me.bt_Add_Satz)
        Me.GroupBox1.Controls.Add(Me.bt_Del_Satz)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 359)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(608, 49)
        Me.GroupBox1.TabIndex = 54
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Stempelsatz ..."
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 445)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(620, 22)
        Me.StatusStrip1.TabIndex = 55
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(119, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(119, 17)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        '
        'frm_SetupStamps
        '
        Me.AllowDrop = true
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Esc
        Me.ClientSize = New System.Drawing.Size(620, 467)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.SetBox)
        Me.Controls.Add(Me.lbSatz)
        Me.Controls.Add(Me.bt_Esc)
        Me.Controls.Add(Me.bt_Save)
        Me.Controls.Add(Me.bt_Db)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frm_SetupStamps"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setup PDF - Stempel"
        Me.SetBox.ResumeLayout(false)
        Me.SetBox.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents bt_Esc As System.Windows.Forms.Button
    Friend WithEvents bt_Save As System.Windows.Forms.Button
    Friend WithEvents bt_Db As System.Windows.Forms.Button
    Friend WithEvents bt_Add_Satz As System.Windows.Forms.Button
    Friend WithEvents bt_Del_Satz As System.Windows.Forms.Button
    Friend WithEvents lbSatz As System.Windows.Forms.ListBox
    Friend WithEvents bt_Add_Set As System.Windows.Forms.Button
    Friend WithEvents tb_Y As System.Windows.Forms.TextBox
    Friend WithEvents tb_X As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents bt_Color As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents bt_Del_Set As System.Windows.Forms.Button
    Friend WithEvents tb_Name As System.Windows.Forms.TextBox
    Friend WithEvents rtb_Edit As System.Windows.Forms.RichTextBox
    Friend WithEvents lbSet As System.Windows.Forms.ListBox
    Friend WithEvents SetBox As System.Windows.Forms.GroupBox
    Friend WithEvents tb_SatzName As System.Windows.Forms.TextBox
    Friend WithEvents bt_StampSet_Back As System.Windows.Forms.Button
    Friend WithEvents bt_StampSet_Forw As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents bt_PreView As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_Faktor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_MediaBox As System.Windows.Forms.TextBox
    Friend WithEvents tb_Size As System.Windows.Forms.TextBox
    Friend WithEvents lbPreView As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cb_Software As System.Windows.Forms.ComboBox
End Class
