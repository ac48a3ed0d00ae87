Namespace myPdfLib.frm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Select_Props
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Select_Props))
        Me.dg_Props = New System.Windows.Forms.DataGridView()
        Me.bt_Ok = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_Abbrechen = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.dg_Props, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg_Props
        '
        Me.dg_Props.AllowUserToAddRows = False
        Me.dg_Props.AllowUserToDeleteRows = False
        Me.dg_Props.AllowUserToOrderColumns = True
        Me.dg_Props.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_Props.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg_Props.Location = New System.Drawing.Point(0, 0)
        Me.dg_Props.MultiSelect = False
        Me.dg_Props.Name = "dg_Props"
        Me.dg_Props.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_Props.Size = New System.Drawing.Size(558, 448)
        Me.dg_Props.TabIndex = 0
        '
        'bt_Ok
        '
        Me.bt_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bt_Ok.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_Ok.ImageIndex = 4
        Me.bt_Ok.ImageList = Me.ImageList
        Me.bt_Ok.Location = New System.Drawing.Point(12, 461)
        Me.bt_Ok.Name = "bt_Ok"
        Me.bt_Ok.Size = New System.Drawing.Size(90, 25)
        Me.bt_Ok.TabIndex = 2
        Me.bt_Ok.Text = "Ok"
        Me.bt_Ok.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "arrow-left.ico")
        Me.ImageList.Images.SetKeyName(1, "arrow-right.ico")
        Me.ImageList.Images.SetKeyName(2, "db.ico")
        Me.ImageList.Images.SetKeyName(3, "dialog-cancel-3.ico")
        Me.ImageList.Images.SetKeyName(4, "dialog-ok-3.ico")
        Me.ImageList.Images.SetKeyName(5, "document-print.ico")
        Me.ImageList.Images.SetKeyName(6, "list-add-4.ico")
        Me.ImageList.Images.SetKeyName(7, "list-remove-4.ico")
        '
        'bt_Abbrechen
        '
        Me.bt_Abbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bt_Abbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Abbrechen.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_Abbrechen.ImageIndex = 3
        Me.bt_Abbrechen.ImageList = Me.ImageList
        Me.bt_Abbrechen.Location = New System.Drawing.Point(456, 461)
        Me.bt_Abbrechen.Name = "bt_Abbrechen"
        Me.bt_Abbrechen.Size = New System.Drawing.Size(90, 25)
        Me.bt_Abbrechen.TabIndex = 3
        Me.bt_Abbrechen.Text = "Abbrechen"
        Me.bt_Abbrechen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Abbrechen.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 448)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(558, 50)
        Me.Panel1.TabIndex = 4
        '
        'frm_Select_Props
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Abbrechen
        Me.ClientSize = New System.Drawing.Size(558, 498)
        Me.Controls.Add(Me.bt_Abbrechen)
        Me.Controls.Add(Me.bt_Ok)
        Me.Controls.Add(Me.dg_Props)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Select_Props"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Properties für IAM auswählen ...."
        CType(Me.dg_Props, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg_Props As System.Windows.Forms.DataGridView
    Friend WithEvents bt_Ok As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents bt_Abbrechen As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
End Namespace
