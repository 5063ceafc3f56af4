<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pbPreview = New System.Windows.Forms.PictureBox()
        Me.lbImages = New System.Windows.Forms.ListBox()
        Me.txtInputDirectory = New System.Windows.Forms.TextBox()
        Me.txtOutputDirectory = New System.Windows.Forms.TextBox()
        Me.btnInputDirectory = New System.Windows.Forms.Button()
        Me.btnOutputDirectory = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkOverwriteFiles = New System.Windows.Forms.CheckBox()
        Me.chkGenerateGUID = New System.Windows.Forms.CheckBox()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.cmbOutputType = New System.Windows.Forms.ComboBox()
        Me.lblFormatDescription = New System.Windows.Forms.Label()
        Me.chkRecursiveDirectories = New System.Windows.Forms.CheckBox()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbPreview
        '
        Me.pbPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPreview.Location = New System.Drawing.Point(273, 12)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(413, 219)
        Me.pbPreview.TabIndex = 0
        Me.pbPreview.TabStop = False
        '
        'lbImages
        '
        Me.lbImages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbImages.BackColor = System.Drawing.Color.Firebrick
        Me.lbImages.FormattingEnabled = True
        Me.lbImages.Location = New System.Drawing.Point(12, 266)
        Me.lbImages.Name = "lbImages"
        Me.lbImages.ScrollAlwaysVisible = True
        Me.lbImages.Size = New System.Drawing.Size(674, 147)
        Me.lbImages.TabIndex = 1
        '
        'txtInputDirectory
        '
        Me.txtInputDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInputDirectory.Location = New System.Drawing.Point(12, 28)
        Me.txtInputDirectory.Name = "txtInputDirectory"
        Me.txtInputDirectory.ReadOnly = True
        Me.txtInputDirectory.Size = New System.Drawing.Size(255, 20)
        Me.txtInputDirectory.TabIndex = 2
        '
        'txtOutputDirectory
        '
        Me.txtOutputDirectory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputDirectory.Location = New System.Drawing.Point(12, 83)
        Me.txtOutputDirectory.Name = "txtOutputDirectory"
        Me.txtOutputDirectory.ReadOnly = True
        Me.txtOutputDirectory.Size = New System.Drawing.Size(255, 20)
        Me.txtOutputDirectory.TabIndex = 3
        '
        'btnInputDirectory
        '
        Me.btnInputDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInputDirectory.Location = New System.Drawing.Point(192, 54)
        Me.btnInputDirectory.Name = "btnInputDirectory"
        Me.btnInputDirectory.Size = New System.Drawing.Size(75, 23)
        Me.btnInputDirectory.TabIndex = 4
        Me.btnInputDirectory.Text = "Input"
        Me.btnInputDirectory.UseVisualStyleBackColor = True
        '
        'btnOutputDirectory
        '
        Me.btnOutputDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputDirectory.Location = New System.Drawing.Point(192, 109)
        Me.btnOutputDirectory.Name = "btnOutputDirectory"
        Me.btnOutputDirectory.Size = New System.Drawing.Size(75, 23)
        Me.btnOutputDirectory.TabIndex = 5
        Me.btnOutputDirectory.Text = "Output"
        Me.btnOutputDirectory.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Output Directory:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Input Directory:"
        '
        'chkOverwriteFiles
        '
        Me.chkOverwriteFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOverwriteFiles.AutoSize = True
        Me.chkOverwriteFiles.Location = New System.Drawing.Point(15, 193)
        Me.chkOverwriteFiles.Name = "chkOverwriteFiles"
        Me.chkOverwriteFiles.Size = New System.Drawing.Size(95, 17)
        Me.chkOverwriteFiles.TabIndex = 8
        Me.chkOverwriteFiles.Text = "Overwrite Files"
        Me.chkOverwriteFiles.UseVisualStyleBackColor = True
        '
        'chkGenerateGUID
        '
        Me.chkGenerateGUID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkGenerateGUID.AutoSize = True
        Me.chkGenerateGUID.Location = New System.Drawing.Point(15, 216)
        Me.chkGenerateGUID.Name = "chkGenerateGUID"
        Me.chkGenerateGUID.Size = New System.Drawing.Size(92, 17)
        Me.chkGenerateGUID.TabIndex = 9
        Me.chkGenerateGUID.Text = "Create GUIDs"
        Me.chkGenerateGUID.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvert.Location = New System.Drawing.Point(611, 237)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(75, 23)
        Me.btnConvert.TabIndex = 10
        Me.btnConvert.Text = "Convert"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'cmbOutputType
        '
        Me.cmbOutputType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbOutputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutputType.FormattingEnabled = True
        Me.cmbOutputType.Location = New System.Drawing.Point(12, 239)
        Me.cmbOutputType.Name = "cmbOutputType"
        Me.cmbOutputType.Size = New System.Drawing.Size(255, 21)
        Me.cmbOutputType.TabIndex = 11
        '
        'lblFormatDescription
        '
        Me.lblFormatDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFormatDescription.AutoSize = True
        Me.lblFormatDescription.Location = New System.Drawing.Point(273, 242)
        Me.lblFormatDescription.Name = "lblFormatDescription"
        Me.lblFormatDescription.Size = New System.Drawing.Size(39, 13)
        Me.lblFormatDescription.TabIndex = 12
        Me.lblFormatDescription.Text = "Label3"
        '
        'chkRecursiveDirectories
        '
        Me.chkRecursiveDirectories.AutoSize = True
        Me.chkRecursiveDirectories.Location = New System.Drawing.Point(15, 170)
        Me.chkRecursiveDirectories.Name = "chkRecursiveDirectories"
        Me.chkRecursiveDirectories.Size = New System.Drawing.Size(136, 17)
        Me.chkRecursiveDirectories.TabIndex = 13
        Me.chkRecursiveDirectories.Text = "Include Sub Directories"
        Me.chkRecursiveDirectories.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Azure
        Me.ClientSize = New System.Drawing.Size(698, 424)
        Me.Controls.Add(Me.chkRecursiveDirectories)
        Me.Controls.Add(Me.lblFormatDescription)
        Me.Controls.Add(Me.cmbOutputType)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Me.chkGenerateGUID)
        Me.Controls.Add(Me.chkOverwriteFiles)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOutputDirectory)
        Me.Controls.Add(Me.btnInputDirectory)
        Me.Controls.Add(Me.txtOutputDirectory)
        Me.Controls.Add(Me.txtInputDirectory)
        Me.Controls.Add(Me.lbImages)
        Me.Controls.Add(Me.pbPreview)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "Open Source Image Converter"
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbPreview As System.Windows.Forms.PictureBox
    Friend WithEvents lbImages As System.Windows.Forms.ListBox
    Friend WithEvents txtInputDirectory As System.Windows.Forms.TextBox
    Friend WithEvents txtOutputDirectory As System.Windows.Forms.TextBox
    Friend WithEvents btnInputDirectory As System.Windows.Forms.Button
    Friend WithEvents btnOutputDirectory As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOverwriteFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkGenerateGUID As System.Windows.Forms.CheckBox
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents cmbOutputType As System.Windows.Forms.ComboBox
    Friend WithEvents lblFormatDescription As Label
    Friend WithEvents chkRecursiveDirectories As CheckBox
End Class
