<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_IptAdm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_IptAdm))
        Me.bt_Res = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.bt_Alles = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.bt_Fertig = New System.Windows.Forms.Button()
        Me.bt_Render = New System.Windows.Forms.Button()
        Me.bt_LightStyle = New System.Windows.Forms.Button()
        Me.bt_Material = New System.Windows.Forms.Button()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bt_Res
        '
        Me.bt_Res.Location = New System.Drawing.Point(64, 12)
        Me.bt_Res.Name = "bt_Res"
        Me.bt_Res.Size = New System.Drawing.Size(155, 32)
        Me.bt_Res.TabIndex = 0
        Me.bt_Res.Text = "Resourcen aus Vorlagen"
        Me.bt_Res.UseVisualStyleBackColor = True
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 207)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(244, 22)
        Me.StatusBar1.TabIndex = 12
        Me.StatusBar1.Text = "..."
        '
        'bt_Alles
        '
        Me.bt_Alles.Location = New System.Drawing.Point(64, 50)
        Me.bt_Alles.Name = "bt_Alles"
        Me.bt_Alles.Size = New System.Drawing.Size(155, 20)
        Me.bt_Alles.TabIndex = 24
        Me.bt_Alles.Text = "Alles"
        Me.bt_Alles.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 31
        Me.PictureBox2.TabStop = False
        '
        'bt_Fertig
        '
        Me.bt_Fertig.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Fertig.Image = CType(resources.GetObject("bt_Fertig.Image"), System.Drawing.Image)
        Me.bt_Fertig.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Fertig.Location = New System.Drawing.Point(64, 163)
        Me.bt_Fertig.Name = "bt_Fertig"
        Me.bt_Fertig.Size = New System.Drawing.Size(155, 30)
        Me.bt_Fertig.TabIndex = 30
        Me.bt_Fertig.Text = "fertig"
        Me.bt_Fertig.UseVisualStyleBackColor = True
        '
        'bt_Render
        '
        Me.bt_Render.Location = New System.Drawing.Point(64, 76)
        Me.bt_Render.Name = "bt_Render"
        Me.bt_Render.Size = New System.Drawing.Size(125, 20)
        Me.bt_Render.TabIndex = 27
        Me.bt_Render.Text = "Renderstyle"
        Me.bt_Render.UseVisualStyleBackColor = True
        '
        'bt_LightStyle
        '
        Me.bt_LightStyle.Location = New System.Drawing.Point(64, 102)
        Me.bt_LightStyle.Name = "bt_LightStyle"
        Me.bt_LightStyle.Size = New System.Drawing.Size(125, 20)
        Me.bt_LightStyle.TabIndex = 26
        Me.bt_LightStyle.Text = "LightStyle"
        Me.bt_LightStyle.UseVisualStyleBackColor = True
        '
        'bt_Material
        '
        Me.bt_Material.Location = New System.Drawing.Point(64, 128)
        Me.bt_Material.Name = "bt_Material"
        Me.bt_Material.Size = New System.Drawing.Size(125, 20)
        Me.bt_Material.TabIndex = 25
        Me.bt_Material.Text = "Material"
        Me.bt_Material.UseVisualStyleBackColor = True
        '
        'frm_IptAdm
        '
        Me.AcceptButton = Me.bt_Fertig
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Fertig
        Me.ClientSize = New System.Drawing.Size(244, 229)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.bt_Fertig)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.bt_Render)
        Me.Controls.Add(Me.bt_Res)
        Me.Controls.Add(Me.bt_LightStyle)
        Me.Controls.Add(Me.bt_Alles)
        Me.Controls.Add(Me.bt_Material)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frm_IptAdm"
        Me.Text = "Monitor ..."
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bt_Res As Button
    Friend WithEvents StatusBar1 As StatusBar
    Friend WithEvents bt_Alles As Button
    Friend WithEvents bt_Render As Button
    Friend WithEvents bt_LightStyle As Button
    Friend WithEvents bt_Material As Button
    Friend WithEvents bt_Fertig As Button
    Friend WithEvents PictureBox2 As PictureBox
End Class
