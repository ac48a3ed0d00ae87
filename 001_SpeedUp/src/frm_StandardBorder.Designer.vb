<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_StandardBorder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rb_Horz_Nix = New System.Windows.Forms.RadioButton()
        Me.rb_Horz_Num = New System.Windows.Forms.RadioButton()
        Me.rb_Horz_Alpha = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tb_HorzZone = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rb_Vert_Nix = New System.Windows.Forms.RadioButton()
        Me.rb_Vert_Num = New System.Windows.Forms.RadioButton()
        Me.rb_Vert_Alpha = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tb_VertZone = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tb_LefM = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tb_BotM = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tb_RigM = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tb_TopM = New System.Windows.Forms.TextBox()
        Me.cb_TextStil = New System.Windows.Forms.ComboBox()
        Me.cb_TextLayer = New System.Windows.Forms.ComboBox()
        Me.cb_LineLayer = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.tb_Name = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rb_Horz_Nix)
        Me.GroupBox1.Controls.Add(Me.rb_Horz_Num)
        Me.GroupBox1.Controls.Add(Me.rb_Horz_Alpha)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.tb_HorzZone)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(224, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Horizontale Zonen"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Bezeichnung"
        '
        'rb_Horz_Nix
        '
        Me.rb_Horz_Nix.AutoSize = True
        Me.rb_Horz_Nix.Location = New System.Drawing.Point(7, 104)
        Me.rb_Horz_Nix.Name = "rb_Horz_Nix"
        Me.rb_Horz_Nix.Size = New System.Drawing.Size(51, 17)
        Me.rb_Horz_Nix.TabIndex = 4
        Me.rb_Horz_Nix.TabStop = True
        Me.rb_Horz_Nix.Text = "keine"
        Me.rb_Horz_Nix.UseVisualStyleBackColor = True
        '
        'rb_Horz_Num
        '
        Me.rb_Horz_Num.AutoSize = True
        Me.rb_Horz_Num.Location = New System.Drawing.Point(7, 81)
        Me.rb_Horz_Num.Name = "rb_Horz_Num"
        Me.rb_Horz_Num.Size = New System.Drawing.Size(75, 17)
        Me.rb_Horz_Num.TabIndex = 3
        Me.rb_Horz_Num.TabStop = True
        Me.rb_Horz_Num.Text = "Numerisch"
        Me.rb_Horz_Num.UseVisualStyleBackColor = True
        '
        'rb_Horz_Alpha
        '
        Me.rb_Horz_Alpha.AutoSize = True
        Me.rb_Horz_Alpha.Location = New System.Drawing.Point(7, 58)
        Me.rb_Horz_Alpha.Name = "rb_Horz_Alpha"
        Me.rb_Horz_Alpha.Size = New System.Drawing.Size(86, 17)
        Me.rb_Horz_Alpha.TabIndex = 2
        Me.rb_Horz_Alpha.TabStop = True
        Me.rb_Horz_Alpha.Text = "Alphabetisch"
        Me.rb_Horz_Alpha.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(49, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Anzahl der Zonen"
        '
        'tb_HorzZone
        '
        Me.tb_HorzZone.Location = New System.Drawing.Point(7, 19)
        Me.tb_HorzZone.Name = "tb_HorzZone"
        Me.tb_HorzZone.Size = New System.Drawing.Size(36, 20)
        Me.tb_HorzZone.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.rb_Vert_Nix)
        Me.GroupBox2.Controls.Add(Me.rb_Vert_Num)
        Me.GroupBox2.Controls.Add(Me.rb_Vert_Alpha)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.tb_VertZone)
        Me.GroupBox2.Location = New System.Drawing.Point(246, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(224, 130)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Vertikale Zonen"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Bezeichnung"
        '
        'rb_Vert_Nix
        '
        Me.rb_Vert_Nix.AutoSize = True
        Me.rb_Vert_Nix.Location = New System.Drawing.Point(7, 101)
        Me.rb_Vert_Nix.Name = "rb_Vert_Nix"
        Me.rb_Vert_Nix.Size = New System.Drawing.Size(51, 17)
        Me.rb_Vert_Nix.TabIndex = 7
        Me.rb_Vert_Nix.TabStop = True
        Me.rb_Vert_Nix.Text = "keine"
        Me.rb_Vert_Nix.UseVisualStyleBackColor = True
        '
        'rb_Vert_Num
        '
        Me.rb_Vert_Num.AutoSize = True
        Me.rb_Vert_Num.Location = New System.Drawing.Point(7, 78)
        Me.rb_Vert_Num.Name = "rb_Vert_Num"
        Me.rb_Vert_Num.Size = New System.Drawing.Size(75, 17)
        Me.rb_Vert_Num.TabIndex = 6
        Me.rb_Vert_Num.TabStop = True
        Me.rb_Vert_Num.Text = "Numerisch"
        Me.rb_Vert_Num.UseVisualStyleBackColor = True
        '
        'rb_Vert_Alpha
        '
        Me.rb_Vert_Alpha.AutoSize = True
        Me.rb_Vert_Alpha.Location = New System.Drawing.Point(7, 55)
        Me.rb_Vert_Alpha.Name = "rb_Vert_Alpha"
        Me.rb_Vert_Alpha.Size = New System.Drawing.Size(86, 17)
        Me.rb_Vert_Alpha.TabIndex = 5
        Me.rb_Vert_Alpha.TabStop = True
        Me.rb_Vert_Alpha.Text = "Alphabetisch"
        Me.rb_Vert_Alpha.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(49, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Anzahl der Zonen"
        '
        'tb_VertZone
        '
        Me.tb_VertZone.Location = New System.Drawing.Point(7, 16)
        Me.tb_VertZone.Name = "tb_VertZone"
        Me.tb_VertZone.Size = New System.Drawing.Size(36, 20)
        Me.tb_VertZone.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton7)
        Me.GroupBox3.Controls.Add(Me.RadioButton8)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 217)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(151, 67)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Zonen bezeichnen von"
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(6, 42)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton7.TabIndex = 4
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "oben/links"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(86, 17)
        Me.RadioButton8.TabIndex = 3
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "unten/rechts"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton9)
        Me.GroupBox4.Controls.Add(Me.RadioButton10)
        Me.GroupBox4.Location = New System.Drawing.Point(160, 217)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(152, 67)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Zonenbegrenzung"
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(8, 42)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(72, 17)
        Me.RadioButton9.TabIndex = 4
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Pfeilspitze"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(8, 19)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton10.TabIndex = 3
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Linie"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.tb_LefM)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.tb_BotM)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.tb_RigM)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.tb_TopM)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 290)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(467, 61)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Vertikale Zonen"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(347, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Links"
        '
        'tb_LefM
        '
        Me.tb_LefM.Location = New System.Drawing.Point(389, 24)
        Me.tb_LefM.Name = "tb_LefM"
        Me.tb_LefM.Size = New System.Drawing.Size(47, 20)
        Me.tb_LefM.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(227, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Unten"
        '
        'tb_BotM
        '
        Me.tb_BotM.Location = New System.Drawing.Point(269, 24)
        Me.tb_BotM.Name = "tb_BotM"
        Me.tb_BotM.Size = New System.Drawing.Size(47, 20)
        Me.tb_BotM.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(116, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Rechts"
        '
        'tb_RigM
        '
        Me.tb_RigM.Location = New System.Drawing.Point(158, 24)
        Me.tb_RigM.Name = "tb_RigM"
        Me.tb_RigM.Size = New System.Drawing.Size(47, 20)
        Me.tb_RigM.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Oben"
        '
        'tb_TopM
        '
        Me.tb_TopM.Location = New System.Drawing.Point(51, 24)
        Me.tb_TopM.Name = "tb_TopM"
        Me.tb_TopM.Size = New System.Drawing.Size(47, 20)
        Me.tb_TopM.TabIndex = 1
        '
        'cb_TextStil
        '
        Me.cb_TextStil.FormattingEnabled = True
        Me.cb_TextStil.Location = New System.Drawing.Point(2, 190)
        Me.cb_TextStil.Name = "cb_TextStil"
        Me.cb_TextStil.Size = New System.Drawing.Size(152, 21)
        Me.cb_TextStil.TabIndex = 11
        '
        'cb_TextLayer
        '
        Me.cb_TextLayer.FormattingEnabled = True
        Me.cb_TextLayer.Location = New System.Drawing.Point(160, 190)
        Me.cb_TextLayer.Name = "cb_TextLayer"
        Me.cb_TextLayer.Size = New System.Drawing.Size(152, 21)
        Me.cb_TextLayer.TabIndex = 12
        '
        'cb_LineLayer
        '
        Me.cb_LineLayer.FormattingEnabled = True
        Me.cb_LineLayer.Location = New System.Drawing.Point(318, 190)
        Me.cb_LineLayer.Name = "cb_LineLayer"
        Me.cb_LineLayer.Size = New System.Drawing.Size(152, 21)
        Me.cb_LineLayer.TabIndex = 13
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(318, 236)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(90, 30)
        Me.CheckBox1.TabIndex = 14
        Me.CheckBox1.Text = "Mittelpunkt-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "markierungen"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(-1, 174)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Textstil:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(315, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Linien-Layer:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(157, 174)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Text-Layer:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(5, 365)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 28)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(334, 365)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(136, 28)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "Abbrechen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'tb_Name
        '
        Me.tb_Name.Location = New System.Drawing.Point(150, 6)
        Me.tb_Name.Name = "tb_Name"
        Me.tb_Name.Size = New System.Drawing.Size(178, 20)
        Me.tb_Name.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(141, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Name des Standardrahmens"
        '
        'frmStandardBorder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 407)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.tb_Name)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.cb_LineLayer)
        Me.Controls.Add(Me.cb_TextLayer)
        Me.Controls.Add(Me.cb_TextStil)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmStandardBorder"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frm_StandardBorder"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rb_Horz_Nix As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Horz_Num As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Horz_Alpha As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_HorzZone As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rb_Vert_Nix As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Vert_Num As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Vert_Alpha As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tb_VertZone As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tb_LefM As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tb_BotM As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_RigM As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tb_TopM As System.Windows.Forms.TextBox
    Friend WithEvents cb_TextStil As System.Windows.Forms.ComboBox
    Friend WithEvents cb_TextLayer As System.Windows.Forms.ComboBox
    Friend WithEvents cb_LineLayer As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents tb_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
