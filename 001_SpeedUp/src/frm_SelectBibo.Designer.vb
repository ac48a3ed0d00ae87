<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SelectBibo
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang der Basisklasse und reinigt die Komponentenliste.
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
    Public Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg_Liste.DefaultCellStyle = DataGridViewCellStyle1
        Me.dg_Liste.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg_Liste.Location = New System.Drawing.Point(0, 0)
        Me.dg_Liste.MultiSelect = False
        Me.dg_Liste.Name = "dg_Liste"
        Me.dg_Liste.RowHeadersVisible = False
        Me.dg_Liste.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_Liste.ShowEditingIcon = False
        Me.dg_Liste.Size = New System.Drawing.Size(285, 278)
        Me.dg_Liste.TabIndex = 21
        '
        'tb_Suche
        '
        Me.tb_Suche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_Suche.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_Suche.Location = New System.Drawing.Point(1, 284)
        Me.tb_Suche.Name = "tb_Suche"
        Me.tb_Suche.Size = New System.Drawing.Size(284, 21)
        Me.tb_Suche.TabIndex = 20
        '
        'frm_SelectiParts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dg_Liste)
        Me.Controls.Add(Me.tb_Suche)
        Me.Name = "frm_SelectiParts"
        Me.Size = New System.Drawing.Size(285, 308)
        CType(Me.dg_Liste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dg_Liste As System.Windows.Forms.DataGridView
    Friend WithEvents tb_Suche As System.Windows.Forms.TextBox

End Class
