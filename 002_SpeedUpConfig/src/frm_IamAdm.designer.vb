<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_IamAdm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_IamAdm))
        Me.bt_Res = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.bt_All = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.bt_Fertig = New System.Windows.Forms.Button()
        Me.bt_Renderstyle = New System.Windows.Forms.Button()
        Me.bt_LightStyle = New System.Windows.Forms.Button()
        Me.bt_Material = New System.Windows.Forms.Button()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bt_Res
        '
        Me.bt_Res.Location = New System.Drawing.Point(61, 12)
        Me.bt_Res.Name = "bt_Res"
        Me.bt_Res.Size = New System.Drawing.Size(155, 32)
        Me.bt_Res.TabIndex = 0
        Me.bt_Res.Text = "Resourcen aus Vorlagen"
        Me.bt_Res.UseVisualStyleBackColor = True
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 216)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(248, 22)
        Me.StatusBar1.TabIndex = 12
        Me.StatusBar1.Text = "..."
        '
        'bt_All
        '
        Me.bt_All.Location = New System.Drawing.Point(61, 50)
        Me.bt_All.Name = "bt_All"
        Me.bt_All.Size = New System.Drawing.Size(155, 20)
        Me.bt_All.TabIndex = 24
        Me.bt_All.Text = "Alles"
        Me.bt_All.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(5, 12)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 29
        Me.PictureBox3.TabStop = False
        '
        'bt_Fertig
        '
        Me.bt_Fertig.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Fertig.Image = CType(resources.GetObject("bt_Fertig.Image"), System.Drawing.Image)
        Me.bt_Fertig.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Fertig.Location = New System.Drawing.Point(61, 166)
        Me.bt_Fertig.Name = "bt_Fertig"
        Me.bt_Fertig.Size = New System.Drawing.Size(155, 30)
        Me.bt_Fertig.TabIndex = 28
        Me.bt_Fertig.Text = "fertig"
        Me.bt_Fertig.UseVisualStyleBackColor = True
        '
        'bt_Renderstyle
        '
        Me.bt_Renderstyle.Location = New System.Drawing.Point(61, 76)
        Me.bt_Renderstyle.Name = "bt_Renderstyle"
        Me.bt_Renderstyle.Size = New System.Drawing.Size(128, 20)
        Me.bt_Renderstyle.TabIndex = 27
        Me.bt_Renderstyle.Text = "Renderstyle"
        Me.bt_Renderstyle.UseVisualStyleBackColor = True
        '
        'bt_LightStyle
        '
        Me.bt_LightStyle.Location = New System.Drawing.Point(61, 102)
        Me.bt_LightStyle.Name = "bt_LightStyle"
        Me.bt_LightStyle.Size = New System.Drawing.Size(128, 20)
        Me.bt_LightStyle.TabIndex = 26
        Me.bt_LightStyle.Text = "LightStyle"
        Me.bt_LightStyle.UseVisualStyleBackColor = True
        '
        'bt_Material
        '
        Me.bt_Material.Location = New System.Drawing.Point(61, 128)
        Me.bt_Material.Name = "bt_Material"
        Me.bt_Material.Size = New System.Drawing.Size(128, 20)
        Me.bt_Material.TabIndex = 25
        Me.bt_Material.Text = "Material"
        Me.bt_Material.UseVisualStyleBackColor = True
        '
        'frm_IamAdm
        '
        Me.AcceptButton = Me.bt_Fertig
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Fertig
        Me.ClientSize = New System.Drawing.Size(248, 238)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.bt_Fertig)
        Me.Controls.Add(Me.bt_Renderstyle)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.bt_LightStyle)
        Me.Controls.Add(Me.bt_All)
        Me.Controls.Add(Me.bt_Material)
        Me.Controls.Add(Me.bt_Res)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frm_IamAdm"
        Me.Text = "Monitor ..."
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bt_Res As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents bt_All As System.Windows.Forms.Button
    Friend WithEvents bt_Renderstyle As System.Windows.Forms.Button
    Friend WithEvents bt_LightStyle As System.Windows.Forms.Button
    Friend WithEvents bt_Material As System.Windows.Forms.Button
    Friend WithEvents bt_Fertig As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
End Class
