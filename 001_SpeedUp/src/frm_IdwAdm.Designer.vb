<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_IdwAdm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_IdwAdm))
        Me.bt_Res = New System.Windows.Forms.Button()
        Me.bt_Purge = New System.Windows.Forms.Button()
        Me.bt_AllStyles = New System.Windows.Forms.Button()
        Me.bt_Titleblock = New System.Windows.Forms.Button()
        Me.bt_Border = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.bt_Ballons = New System.Windows.Forms.Button()
        Me.bt_Centermark = New System.Windows.Forms.Button()
        Me.bt_Dimension = New System.Windows.Forms.Button()
        Me.bt_FeatureControlFrame = New System.Windows.Forms.Button()
        Me.bt_HoleTable = New System.Windows.Forms.Button()
        Me.bt_Layers = New System.Windows.Forms.Button()
        Me.bt_Leader = New System.Windows.Forms.Button()
        Me.bt_PartsList = New System.Windows.Forms.Button()
        Me.bt_RevisionTable = New System.Windows.Forms.Button()
        Me.bt_SurfaceTexture = New System.Windows.Forms.Button()
        Me.bt_Text = New System.Windows.Forms.Button()
        Me.bt_Table = New System.Windows.Forms.Button()
        Me.bt_Exchange = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.bt_ObjectDefault = New System.Windows.Forms.Button()
        Me.bt_Standard = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.bt_Fertig = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bt_Res
        '
        Me.bt_Res.Location = New System.Drawing.Point(6, 19)
        Me.bt_Res.Name = "bt_Res"
        Me.bt_Res.Size = New System.Drawing.Size(155, 30)
        Me.bt_Res.TabIndex = 0
        Me.bt_Res.Text = "aus IDW Vorlagen lesen"
        Me.bt_Res.UseVisualStyleBackColor = True
        '
        'bt_Purge
        '
        Me.bt_Purge.Location = New System.Drawing.Point(6, 107)
        Me.bt_Purge.Name = "bt_Purge"
        Me.bt_Purge.Size = New System.Drawing.Size(130, 20)
        Me.bt_Purge.TabIndex = 2
        Me.bt_Purge.Text = "Resourcen Purge"
        Me.bt_Purge.UseVisualStyleBackColor = True
        '
        'bt_AllStyles
        '
        Me.bt_AllStyles.Location = New System.Drawing.Point(6, 19)
        Me.bt_AllStyles.Name = "bt_AllStyles"
        Me.bt_AllStyles.Size = New System.Drawing.Size(213, 30)
        Me.bt_AllStyles.TabIndex = 3
        Me.bt_AllStyles.Text = "Alle Styles"
        Me.bt_AllStyles.UseVisualStyleBackColor = True
        '
        'bt_Titleblock
        '
        Me.bt_Titleblock.Location = New System.Drawing.Point(6, 55)
        Me.bt_Titleblock.Name = "bt_Titleblock"
        Me.bt_Titleblock.Size = New System.Drawing.Size(130, 20)
        Me.bt_Titleblock.TabIndex = 4
        Me.bt_Titleblock.Text = "Schriftfeld ersetzen"
        Me.bt_Titleblock.UseVisualStyleBackColor = True
        '
        'bt_Border
        '
        Me.bt_Border.Location = New System.Drawing.Point(6, 81)
        Me.bt_Border.Name = "bt_Border"
        Me.bt_Border.Size = New System.Drawing.Size(130, 20)
        Me.bt_Border.TabIndex = 6
        Me.bt_Border.Text = "Rahmen ersetzen"
        Me.bt_Border.UseVisualStyleBackColor = True
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 526)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(317, 22)
        Me.StatusBar1.TabIndex = 12
        Me.StatusBar1.Text = "..."
        '
        'bt_Ballons
        '
        Me.bt_Ballons.Location = New System.Drawing.Point(6, 158)
        Me.bt_Ballons.Name = "bt_Ballons"
        Me.bt_Ballons.Size = New System.Drawing.Size(93, 20)
        Me.bt_Ballons.TabIndex = 13
        Me.bt_Ballons.Text = "Balloons"
        Me.bt_Ballons.UseVisualStyleBackColor = True
        '
        'bt_Centermark
        '
        Me.bt_Centermark.Location = New System.Drawing.Point(6, 184)
        Me.bt_Centermark.Name = "bt_Centermark"
        Me.bt_Centermark.Size = New System.Drawing.Size(93, 20)
        Me.bt_Centermark.TabIndex = 14
        Me.bt_Centermark.Text = "Centermark"
        Me.bt_Centermark.UseVisualStyleBackColor = True
        '
        'bt_Dimension
        '
        Me.bt_Dimension.Location = New System.Drawing.Point(6, 210)
        Me.bt_Dimension.Name = "bt_Dimension"
        Me.bt_Dimension.Size = New System.Drawing.Size(93, 20)
        Me.bt_Dimension.TabIndex = 15
        Me.bt_Dimension.Text = "Dimension"
        Me.bt_Dimension.UseVisualStyleBackColor = True
        '
        'bt_FeatureControlFrame
        '
        Me.bt_FeatureControlFrame.Location = New System.Drawing.Point(6, 236)
        Me.bt_FeatureControlFrame.Name = "bt_FeatureControlFrame"
        Me.bt_FeatureControlFrame.Size = New System.Drawing.Size(93, 20)
        Me.bt_FeatureControlFrame.TabIndex = 16
        Me.bt_FeatureControlFrame.Text = "FeatureControlFrame"
        Me.bt_FeatureControlFrame.UseVisualStyleBackColor = True
        '
        'bt_HoleTable
        '
        Me.bt_HoleTable.Location = New System.Drawing.Point(126, 158)
        Me.bt_HoleTable.Name = "bt_HoleTable"
        Me.bt_HoleTable.Size = New System.Drawing.Size(93, 20)
        Me.bt_HoleTable.TabIndex = 17
        Me.bt_HoleTable.Text = "HoleTable"
        Me.bt_HoleTable.UseVisualStyleBackColor = True
        '
        'bt_Layers
        '
        Me.bt_Layers.Location = New System.Drawing.Point(126, 64)
        Me.bt_Layers.Name = "bt_Layers"
        Me.bt_Layers.Size = New System.Drawing.Size(93, 20)
        Me.bt_Layers.TabIndex = 18
        Me.bt_Layers.Text = "Layers"
        Me.bt_Layers.UseVisualStyleBackColor = True
        '
        'bt_Leader
        '
        Me.bt_Leader.Location = New System.Drawing.Point(126, 116)
        Me.bt_Leader.Name = "bt_Leader"
        Me.bt_Leader.Size = New System.Drawing.Size(93, 20)
        Me.bt_Leader.TabIndex = 19
        Me.bt_Leader.Text = "Leader"
        Me.bt_Leader.UseVisualStyleBackColor = True
        '
        'bt_PartsList
        '
        Me.bt_PartsList.Location = New System.Drawing.Point(126, 184)
        Me.bt_PartsList.Name = "bt_PartsList"
        Me.bt_PartsList.Size = New System.Drawing.Size(93, 20)
        Me.bt_PartsList.TabIndex = 20
        Me.bt_PartsList.Text = "PartsList"
        Me.bt_PartsList.UseVisualStyleBackColor = True
        '
        'bt_RevisionTable
        '
        Me.bt_RevisionTable.Location = New System.Drawing.Point(126, 210)
        Me.bt_RevisionTable.Name = "bt_RevisionTable"
        Me.bt_RevisionTable.Size = New System.Drawing.Size(93, 20)
        Me.bt_RevisionTable.TabIndex = 21
        Me.bt_RevisionTable.Text = "RevisionTable"
        Me.bt_RevisionTable.UseVisualStyleBackColor = True
        '
        'bt_SurfaceTexture
        '
        Me.bt_SurfaceTexture.Location = New System.Drawing.Point(126, 236)
        Me.bt_SurfaceTexture.Name = "bt_SurfaceTexture"
        Me.bt_SurfaceTexture.Size = New System.Drawing.Size(93, 20)
        Me.bt_SurfaceTexture.TabIndex = 22
        Me.bt_SurfaceTexture.Text = "SurfaceTexture"
        Me.bt_SurfaceTexture.UseVisualStyleBackColor = True
        '
        'bt_Text
        '
        Me.bt_Text.Location = New System.Drawing.Point(126, 90)
        Me.bt_Text.Name = "bt_Text"
        Me.bt_Text.Size = New System.Drawing.Size(93, 20)
        Me.bt_Text.TabIndex = 23
        Me.bt_Text.Text = "Text"
        Me.bt_Text.UseVisualStyleBackColor = True
        '
        'bt_Table
        '
        Me.bt_Table.Location = New System.Drawing.Point(126, 262)
        Me.bt_Table.Name = "bt_Table"
        Me.bt_Table.Size = New System.Drawing.Size(93, 20)
        Me.bt_Table.TabIndex = 24
        Me.bt_Table.Text = "Table"
        Me.bt_Table.UseVisualStyleBackColor = True
        '
        'bt_Exchange
        '
        Me.bt_Exchange.Location = New System.Drawing.Point(67, 148)
        Me.bt_Exchange.Name = "bt_Exchange"
        Me.bt_Exchange.Size = New System.Drawing.Size(155, 30)
        Me.bt_Exchange.TabIndex = 27
        Me.bt_Exchange.Text = "Exchange"
        Me.bt_Exchange.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.bt_Border)
        Me.GroupBox2.Controls.Add(Me.bt_Titleblock)
        Me.GroupBox2.Controls.Add(Me.bt_Purge)
        Me.GroupBox2.Controls.Add(Me.bt_Res)
        Me.GroupBox2.Location = New System.Drawing.Point(61, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(225, 138)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Update Resourcen ..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.bt_AllStyles)
        Me.GroupBox1.Controls.Add(Me.bt_ObjectDefault)
        Me.GroupBox1.Controls.Add(Me.bt_Standard)
        Me.GroupBox1.Controls.Add(Me.bt_Layers)
        Me.GroupBox1.Controls.Add(Me.bt_Leader)
        Me.GroupBox1.Controls.Add(Me.bt_Table)
        Me.GroupBox1.Controls.Add(Me.bt_Text)
        Me.GroupBox1.Controls.Add(Me.bt_Ballons)
        Me.GroupBox1.Controls.Add(Me.bt_SurfaceTexture)
        Me.GroupBox1.Controls.Add(Me.bt_Centermark)
        Me.GroupBox1.Controls.Add(Me.bt_Dimension)
        Me.GroupBox1.Controls.Add(Me.bt_RevisionTable)
        Me.GroupBox1.Controls.Add(Me.bt_FeatureControlFrame)
        Me.GroupBox1.Controls.Add(Me.bt_HoleTable)
        Me.GroupBox1.Controls.Add(Me.bt_PartsList)
        Me.GroupBox1.Location = New System.Drawing.Point(61, 184)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(225, 296)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Update Stile ..."
        '
        'bt_ObjectDefault
        '
        Me.bt_ObjectDefault.Location = New System.Drawing.Point(6, 90)
        Me.bt_ObjectDefault.Name = "bt_ObjectDefault"
        Me.bt_ObjectDefault.Size = New System.Drawing.Size(93, 20)
        Me.bt_ObjectDefault.TabIndex = 25
        Me.bt_ObjectDefault.Text = "ObjectDefaults"
        Me.bt_ObjectDefault.UseVisualStyleBackColor = True
        '
        'bt_Standard
        '
        Me.bt_Standard.Location = New System.Drawing.Point(6, 64)
        Me.bt_Standard.Name = "bt_Standard"
        Me.bt_Standard.Size = New System.Drawing.Size(93, 20)
        Me.bt_Standard.TabIndex = 26
        Me.bt_Standard.Text = "Standard"
        Me.bt_Standard.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(5, 4)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 30
        Me.PictureBox4.TabStop = False
        '
        'bt_Fertig
        '
        Me.bt_Fertig.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_Fertig.Image = CType(resources.GetObject("bt_Fertig.Image"), System.Drawing.Image)
        Me.bt_Fertig.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Fertig.Location = New System.Drawing.Point(61, 486)
        Me.bt_Fertig.Name = "bt_Fertig"
        Me.bt_Fertig.Size = New System.Drawing.Size(225, 30)
        Me.bt_Fertig.TabIndex = 29
        Me.bt_Fertig.Text = "fertig"
        Me.bt_Fertig.UseVisualStyleBackColor = True
        '
        'frm_IdwAdm
        '
        Me.AcceptButton = Me.bt_Fertig
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bt_Fertig
        Me.ClientSize = New System.Drawing.Size(317, 548)
        Me.Controls.Add(Me.bt_Exchange)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.bt_Fertig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frm_IdwAdm"
        Me.Text = "Monitor ..."
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bt_Res As System.Windows.Forms.Button
    Friend WithEvents bt_Purge As System.Windows.Forms.Button
    Friend WithEvents bt_AllStyles As System.Windows.Forms.Button
    Friend WithEvents bt_Titleblock As System.Windows.Forms.Button
    Friend WithEvents bt_Border As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents bt_Ballons As System.Windows.Forms.Button
    Friend WithEvents bt_Centermark As System.Windows.Forms.Button
    Friend WithEvents bt_Dimension As System.Windows.Forms.Button
    Friend WithEvents bt_FeatureControlFrame As System.Windows.Forms.Button
    Friend WithEvents bt_HoleTable As System.Windows.Forms.Button
    Friend WithEvents bt_Layers As System.Windows.Forms.Button
    Friend WithEvents bt_Leader As System.Windows.Forms.Button
    Friend WithEvents bt_PartsList As System.Windows.Forms.Button
    Friend WithEvents bt_RevisionTable As System.Windows.Forms.Button
    Friend WithEvents bt_SurfaceTexture As System.Windows.Forms.Button
    Friend WithEvents bt_Text As System.Windows.Forms.Button
    Friend WithEvents bt_Table As System.Windows.Forms.Button
    Friend WithEvents bt_Standard As System.Windows.Forms.Button
    Friend WithEvents bt_ObjectDefault As System.Windows.Forms.Button
    Friend WithEvents bt_Exchange As System.Windows.Forms.Button
    Friend WithEvents bt_Fertig As System.Windows.Forms.Button
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
