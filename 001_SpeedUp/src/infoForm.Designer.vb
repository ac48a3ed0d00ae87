Partial Class InfoForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Function InitializeComponent() As System.Windows.Forms.Form
        Me.tb_Info = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'tb_Info
        '
        Me.tb_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tb_Info.Location = New System.Drawing.Point(0, 0)
        Me.tb_Info.Multiline = True
        Me.tb_Info.Name = "tb_Info"
        Me.tb_Info.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tb_Info.Size = New System.Drawing.Size(297, 264)
        Me.tb_Info.TabIndex = 1
        '
        'InfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(297, 264)
        Me.Controls.Add(Me.tb_Info)
        Me.Name = "InfoForm"
        Me.Text = "SPEEDUP"
        Me.ResumeLayout(False)
        Me.PerformLayout()
        Return Me
    End Function

    Friend WithEvents tb_Info As System.Windows.Forms.TextBox
End Class
