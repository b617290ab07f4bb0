<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btNewProject = New System.Windows.Forms.ToolStripButton()
        Me.btOpenProject = New System.Windows.Forms.ToolStripButton()
        Me.btSaveProject = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btImportNewImage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btMikroBasic = New System.Windows.Forms.ToolStripButton()
        Me.btMikroC = New System.Windows.Forms.ToolStripButton()
        Me.btMikroPascal = New System.Windows.Forms.ToolStripButton()
        Me.btSdCard = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btHelp = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkMask = New System.Windows.Forms.CheckBox()
        Me.chkRGB = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkBorder = New System.Windows.Forms.CheckBox()
        Me.chkLockSize = New System.Windows.Forms.CheckBox()
        Me.numTftHeight = New System.Windows.Forms.NumericUpDown()
        Me.numTftWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.EditTable = New Global.TFT_Image_Tools.EditTools(Me.components)
        Me.Project = New Global.TFT_Image_Tools.ProjectGallery()
        Me.ToolStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.numTftHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTftWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EditTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(64, 64)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btExit, Me.ToolStripSeparator1, Me.btNewProject, Me.btOpenProject, Me.btSaveProject, Me.ToolStripSeparator2, Me.btImportNewImage, Me.ToolStripSeparator3, Me.btMikroBasic, Me.btMikroC, Me.btMikroPascal, Me.btSdCard, Me.ToolStripSeparator4, Me.btHelp})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(784, 71)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btExit
        '
        Me.btExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btExit.Image = My.Resources.Resources._exit
        Me.btExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(68, 68)
        Me.btExit.Text = "Exit"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 71)
        '
        'btNewProject
        '
        Me.btNewProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btNewProject.Image = My.Resources.Resources._New
        Me.btNewProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNewProject.Name = "btNewProject"
        Me.btNewProject.Size = New System.Drawing.Size(68, 68)
        Me.btNewProject.Text = "New Project"
        '
        'btOpenProject
        '
        Me.btOpenProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btOpenProject.Image = My.Resources.Resources._Open
        Me.btOpenProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btOpenProject.Name = "btOpenProject"
        Me.btOpenProject.Size = New System.Drawing.Size(68, 68)
        Me.btOpenProject.Text = "Open Project"
        '
        'btSaveProject
        '
        Me.btSaveProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btSaveProject.Image = My.Resources.Resources._Save
        Me.btSaveProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSaveProject.Name = "btSaveProject"
        Me.btSaveProject.Size = New System.Drawing.Size(68, 68)
        Me.btSaveProject.Text = "Save Project"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 71)
        '
        'btImportNewImage
        '
        Me.btImportNewImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btImportNewImage.Image = My.Resources.Resources.import_image
        Me.btImportNewImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btImportNewImage.Name = "btImportNewImage"
        Me.btImportNewImage.Size = New System.Drawing.Size(68, 68)
        Me.btImportNewImage.Text = "Import Image"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 71)
        '
        'btMikroBasic
        '
        Me.btMikroBasic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btMikroBasic.Image = My.Resources.Resources.mikrobasic_red
        Me.btMikroBasic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btMikroBasic.Name = "btMikroBasic"
        Me.btMikroBasic.Size = New System.Drawing.Size(68, 68)
        Me.btMikroBasic.Text = "MikroBasic Resource"
        '
        'btMikroC
        '
        Me.btMikroC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btMikroC.Image = My.Resources.Resources.mikroc_green
        Me.btMikroC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btMikroC.Name = "btMikroC"
        Me.btMikroC.Size = New System.Drawing.Size(68, 68)
        Me.btMikroC.Text = "MikroC Resource"
        '
        'btMikroPascal
        '
        Me.btMikroPascal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btMikroPascal.Image = My.Resources.Resources.mikrpascal_blue
        Me.btMikroPascal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btMikroPascal.Name = "btMikroPascal"
        Me.btMikroPascal.Size = New System.Drawing.Size(68, 68)
        Me.btMikroPascal.Text = "MikroPascal Resource"
        '
        'btSdCard
        '
        Me.btSdCard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btSdCard.Enabled = False
        Me.btSdCard.Image = My.Resources.Resources.sd_card
        Me.btSdCard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSdCard.Name = "btSdCard"
        Me.btSdCard.Size = New System.Drawing.Size(68, 68)
        Me.btSdCard.Text = "SD CARD"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 71)
        '
        'btHelp
        '
        Me.btHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btHelp.Image = My.Resources.Resources.Help44
        Me.btHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btHelp.Name = "btHelp"
        Me.btHelp.Size = New System.Drawing.Size(68, 68)
        Me.btHelp.Text = "Help"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Project, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 71)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(784, 491)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 485)
        Me.Panel1.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.BackgroundImage = My.Resources.Resources.back_20x20_light
        Me.Panel4.Controls.Add(Me.EditTable)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 35)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(528, 415)
        Me.Panel4.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGray
        Me.Panel3.Controls.Add(Me.chkMask)
        Me.Panel3.Controls.Add(Me.chkRGB)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 450)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(528, 35)
        Me.Panel3.TabIndex = 1
        '
        'chkMask
        '
        Me.chkMask.AutoSize = True
        Me.chkMask.Location = New System.Drawing.Point(65, 9)
        Me.chkMask.Name = "chkMask"
        Me.chkMask.Size = New System.Drawing.Size(52, 17)
        Me.chkMask.TabIndex = 1
        Me.chkMask.Text = "Mask"
        Me.chkMask.UseVisualStyleBackColor = True
        '
        'chkRGB
        '
        Me.chkRGB.AutoSize = True
        Me.chkRGB.Location = New System.Drawing.Point(10, 9)
        Me.chkRGB.Name = "chkRGB"
        Me.chkRGB.Size = New System.Drawing.Size(49, 17)
        Me.chkRGB.TabIndex = 0
        Me.chkRGB.Text = "RGB"
        Me.chkRGB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRGB.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.Controls.Add(Me.chkBorder)
        Me.Panel2.Controls.Add(Me.chkLockSize)
        Me.Panel2.Controls.Add(Me.numTftHeight)
        Me.Panel2.Controls.Add(Me.numTftWidth)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(528, 35)
        Me.Panel2.TabIndex = 0
        '
        'chkBorder
        '
        Me.chkBorder.AutoSize = True
        Me.chkBorder.Location = New System.Drawing.Point(270, 10)
        Me.chkBorder.Name = "chkBorder"
        Me.chkBorder.Size = New System.Drawing.Size(57, 17)
        Me.chkBorder.TabIndex = 2
        Me.chkBorder.Text = "Border"
        Me.chkBorder.UseVisualStyleBackColor = True
        '
        'chkLockSize
        '
        Me.chkLockSize.AutoSize = True
        Me.chkLockSize.Location = New System.Drawing.Point(191, 10)
        Me.chkLockSize.Name = "chkLockSize"
        Me.chkLockSize.Size = New System.Drawing.Size(71, 17)
        Me.chkLockSize.TabIndex = 2
        Me.chkLockSize.Text = "Lock size"
        Me.chkLockSize.UseVisualStyleBackColor = True
        '
        'numTftHeight
        '
        Me.numTftHeight.Location = New System.Drawing.Point(121, 8)
        Me.numTftHeight.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.numTftHeight.Name = "numTftHeight"
        Me.numTftHeight.Size = New System.Drawing.Size(56, 20)
        Me.numTftHeight.TabIndex = 1
        '
        'numTftWidth
        '
        Me.numTftWidth.Location = New System.Drawing.Point(29, 8)
        Me.numTftWidth.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.numTftWidth.Name = "numTftWidth"
        Me.numTftWidth.Size = New System.Drawing.Size(56, 20)
        Me.numTftWidth.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(101, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "H"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "W"
        '
        'EditTable
        '
        Me.EditTable.GraphicBorder = True
        Me.EditTable.Location = New System.Drawing.Point(0, 0)
        Me.EditTable.Name = "EditTable"
        Me.EditTable.Size = New System.Drawing.Size(100, 100)
        Me.EditTable.TabIndex = 0
        Me.EditTable.TabStop = False
        '
        'Project
        '
        Me.Project.AutoScroll = True
        Me.Project.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Project.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Project.FullPath = "Untitled"
        Me.Project.Location = New System.Drawing.Point(537, 3)
        Me.Project.Name = "Project"
        Me.Project.Size = New System.Drawing.Size(244, 485)
        Me.Project.Status = Global.TFT_Image_Tools.ProjectGallery.ProjectStatus._BLANK_PROJECT
        Me.Project.TabIndex = 2
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.numTftHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTftWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EditTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btNewProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents btOpenProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSaveProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btImportNewImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkBorder As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockSize As System.Windows.Forms.CheckBox
    Friend WithEvents numTftHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents numTftWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkRGB As System.Windows.Forms.CheckBox
    Friend WithEvents EditTable As TFT_Image_Tools.EditTools
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Project As TFT_Image_Tools.ProjectGallery
    Friend WithEvents chkMask As System.Windows.Forms.CheckBox
    Friend WithEvents btMikroBasic As System.Windows.Forms.ToolStripButton
    Friend WithEvents btMikroC As System.Windows.Forms.ToolStripButton
    Friend WithEvents btMikroPascal As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSdCard As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btHelp As System.Windows.Forms.ToolStripButton

End Class
