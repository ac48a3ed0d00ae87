<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_BasSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_BasSetup))
        Me.tb_Basis = New System.Windows.Forms.TextBox()
        Me.bt_SelectPath = New System.Windows.Forms.Button()
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_ESC = New System.Windows.Forms.Button()
        Me.pn_NoCfg = New System.Windows.Forms.Panel()
        Me.lb_AppName1 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pn_ChangeCfg = New System.Windows.Forms.Panel()
        Me.lb_AppName2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pn_NoCfg.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pn_ChangeCfg.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tb_Basis
        '
        Me.tb_Basis.Location = New System.Drawing.Point(8, 105)
        Me.tb_Basis.Name = "tb_Basis"
        Me.tb_Basis.Size = New System.Drawing.Size(487, 20)
        Me.tb_Basis.TabIndex = 2
        '
        'bt_SelectPath
        '
        Me.bt_SelectPath.Location = New System.Drawing.Point(511, 104)
        Me.bt_SelectPath.Name = "bt_SelectPath"
        Me.bt_SelectPath.Size = New System.Drawing.Size(48, 20)
        Me.bt_SelectPath.TabIndex = 4
        Me.bt_SelectPath.Text = "..."
        Me.bt_SelectPath.UseVisualStyleBackColor = True
        '
        'bt_Ok
        '
        Me.bt_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Ok.Enabled = False
        Me.bt_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Ok.ImageIndex = 2
        Me.bt_Ok.ImageList = Me.ImageList
        Me.bt_Ok.Location = New System.Drawing.Point(8, 131)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(103, 31)
        Me.bt_Ok.TabIndex = 5
        Me.bt_Ok.Text = "Ok"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "dialog-cancel-3.ico")
        Me.ImageList.Images.SetKeyName(1, "dialog-important-2.ico")
        Me.ImageList.Images.SetKeyName(2, "dialog-ok-3.ico")
        Me.ImageList.Images.SetKeyName(3, "preferences-other-2 (2).ico")
        Me.ImageList.Images.SetKeyName(4, "preferences-other-2.ico")
        '
        'bt_ESC
        '
        Me.bt_ESC.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_ESC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_ESC.ImageKey = "dialog-cancel-3.ico"
        Me.bt_ESC.ImageList = Me.ImageList
        Me.bt_ESC.Location = New System.Drawing.Point(456, 131)
        Me.bt_ESC.Name = "bt_ESC"
        Me.bt_ESC.Size = New System.Drawing.Size(103, 31)
        Me.bt_ESC.TabIndex = 6
        Me.bt_ESC.Text = "Abbruch"
        Me.bt_ESC.UseVisualStyleBackColor = True
        '
        'pn_NoCfg
        '
        Me.pn_NoCfg.Controls.Add(Me.lb_AppName1)
        Me.pn_NoCfg.Controls.Add(Me.PictureBox2)
        Me.pn_NoCfg.Controls.Add(Me.Label5)
        Me.pn_NoCfg.Controls.Add(Me.Label6)
        Me.pn_NoCfg.Controls.Add(Me.Label7)
        Me.pn_NoCfg.Location = New System.Drawing.Point(11, 214)
        Me.pn_NoCfg.Name = "pn_NoCfg"
        Me.pn_NoCfg.Size = New System.Drawing.Size(555, 98)
        Me.pn_NoCfg.TabIndex = 10
        '
        'lb_AppName1
        '
        Me.lb_AppName1.AutoSize = True
        Me.lb_AppName1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_AppName1.Location = New System.Drawing.Point(3, 11)
        Me.lb_AppName1.Name = "lb_AppName1"
        Me.lb_AppName1.Size = New System.Drawing.Size(59, 20)
        Me.lb_AppName1.TabIndex = 14
        Me.lb_AppName1.Text = "NAME"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(462, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(90, 90)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(241, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Ohne diese Angabe kann das Modul nicht laufen."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(271, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Bitte wählen Sie die Datei aus, oder geben den Path ein"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(238, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Der Eintrag zur den Zentralen Einstellungen fehlt!"
        '
        'pn_ChangeCfg
        '
        Me.pn_ChangeCfg.Controls.Add(Me.lb_AppName2)
        Me.pn_ChangeCfg.Controls.Add(Me.PictureBox1)
        Me.pn_ChangeCfg.Controls.Add(Me.Label2)
        Me.pn_ChangeCfg.Controls.Add(Me.Label3)
        Me.pn_ChangeCfg.Location = New System.Drawing.Point(1, 2)
        Me.pn_ChangeCfg.Name = "pn_ChangeCfg"
        Me.pn_ChangeCfg.Size = New System.Drawing.Size(558, 97)
        Me.pn_ChangeCfg.TabIndex = 15
        '
        'lb_AppName2
        '
        Me.lb_AppName2.AutoSize = True
        Me.lb_AppName2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_AppName2.Location = New System.Drawing.Point(3, 11)
        Me.lb_AppName2.Name = "lb_AppName2"
        Me.lb_AppName2.Size = New System.Drawing.Size(59, 20)
        Me.lb_AppName2.TabIndex = 14
        Me.lb_AppName2.Text = "NAME"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(465, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(90, 90)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(199, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Auswählen / Ändern der Konfiguration ..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(271, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Bitte wählen Sie die Datei aus, oder geben den Path ein"
        '
        'frm_BasSetup
        '
        Me.AcceptButton = Me.bt_Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_ESC
        Me.ClientSize = New System.Drawing.Size(564, 170)
        Me.ControlBox = False
        Me.Controls.Add(Me.pn_ChangeCfg)
        Me.Controls.Add(Me.bt_ESC)
        Me.Controls.Add(Me.bt_Ok)
        Me.Controls.Add(Me.bt_SelectPath)
        Me.Controls.Add(Me.tb_Basis)
        Me.Controls.Add(Me.pn_NoCfg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_BasSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Konfiguration wählen  ..."
        Me.TopMost = True
        Me.pn_NoCfg.ResumeLayout(False)
        Me.pn_NoCfg.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pn_ChangeCfg.ResumeLayout(False)
        Me.pn_ChangeCfg.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tb_Basis As TextBox
    Friend WithEvents bt_SelectPath As Button
    Friend WithEvents bt_Ok As Button
    Friend WithEvents bt_ESC As Button
    Friend WithEvents ImageList As ImageList
    Friend WithEvents pn_NoCfg As Panel
    Friend WithEvents lb_AppName1 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents pn_ChangeCfg As Panel
    Friend WithEvents lb_AppName2 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
End Class
