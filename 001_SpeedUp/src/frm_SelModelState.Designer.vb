<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SelModelState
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dg_Liste = New System.Windows.Forms.DataGridView()
        Me.tb_Suche = New System.Windows.Forms.TextBox()
        CType(Me.dg_Liste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg_Liste
        '
        Me.dg_Liste.AllowUserToAddRows = False
        Me.dg_Liste.AllowUserToDeleteRows = False
        Me.dg_Liste.AllowUserToOrderColumns = True
        Me.dg_Liste.AllowUserToResizeRows = False
        Me.dg_Liste.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg_Liste.DefaultCellStyle = DataGridViewCellStyle2
        Me.dg_Liste.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg_Liste.Location = New System.Drawing.Point(4, 4)
        Me.dg_Liste.MultiSelect = False
        Me.dg_Liste.Name = "dg_Liste"
        Me.dg_Liste.RowHeadersVisible = False
        Me.dg_Liste.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_Liste.ShowEditingIcon = False
        Me.dg_Liste.Size = New System.Drawing.Size(229, 235)
        Me.dg_Liste.TabIndex = 23
        '
        'tb_Suche
        '
        Me.tb_Suche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_Suche.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_Suche.Location = New System.Drawing.Point(4, 245)
        Me.tb_Suche.Name = "tb_Suche"
        Me.tb_Suche.Size = New System.Drawing.Size(229, 21)
        Me.tb_Suche.TabIndex = 22
        '
        'frm_SelModelState
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(236, 273)
        Me.Controls.Add(Me.dg_Liste)
        Me.Controls.Add(Me.tb_Suche)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frm_SelModelState"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einfügen mit ....."
        CType(Me.dg_Liste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dg_Liste As System.Windows.Forms.DataGridView
    Friend WithEvents tb_Suche As System.Windows.Forms.TextBox

End Class
