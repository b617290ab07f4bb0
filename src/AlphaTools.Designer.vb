<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlphaTools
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btBackTransparent = New System.Windows.Forms.Button()
        Me.btBackColor = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.AlphaCorrection = New System.Windows.Forms.TrackBar()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBlueValue = New System.Windows.Forms.Label()
        Me.lblGreenValue = New System.Windows.Forms.Label()
        Me.lblRedValue = New System.Windows.Forms.Label()
        Me.BlueValue = New System.Windows.Forms.TrackBar()
        Me.GreenValue = New System.Windows.Forms.TrackBar()
        Me.RedValue = New System.Windows.Forms.TrackBar()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.AlphaCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BlueValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GreenValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RedValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(233, 69)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackgroundImage = My.Resources.Resources.apply
        Me.OK_Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.OK_Button.Location = New System.Drawing.Point(26, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(64, 63)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackgroundImage = My.Resources.Resources.button_cancel
        Me.Cancel_Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(142, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(64, 63)
        Me.Cancel_Button.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(794, 594)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackgroundImage = My.Resources.Resources.back_20x20_light
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(549, 588)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(20, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(558, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(233, 588)
        Me.Panel2.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 519)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(233, 69)
        Me.Panel4.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.lblBlueValue)
        Me.Panel3.Controls.Add(Me.lblGreenValue)
        Me.Panel3.Controls.Add(Me.lblRedValue)
        Me.Panel3.Controls.Add(Me.BlueValue)
        Me.Panel3.Controls.Add(Me.GreenValue)
        Me.Panel3.Controls.Add(Me.RedValue)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(233, 588)
        Me.Panel3.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btBackTransparent)
        Me.GroupBox2.Controls.Add(Me.btBackColor)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 432)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 81)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Background color"
        '
        'btBackTransparent
        '
        Me.btBackTransparent.Location = New System.Drawing.Point(107, 40)
        Me.btBackTransparent.Name = "btBackTransparent"
        Me.btBackTransparent.Size = New System.Drawing.Size(75, 23)
        Me.btBackTransparent.TabIndex = 1
        Me.btBackTransparent.Text = "Transparent"
        Me.btBackTransparent.UseVisualStyleBackColor = True
        '
        'btBackColor
        '
        Me.btBackColor.Location = New System.Drawing.Point(16, 40)
        Me.btBackColor.Name = "btBackColor"
        Me.btBackColor.Size = New System.Drawing.Size(75, 23)
        Me.btBackColor.TabIndex = 0
        Me.btBackColor.Text = "Color"
        Me.btBackColor.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.AlphaCorrection)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 345)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 75)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alpha channel correction"
        '
        'AlphaCorrection
        '
        Me.AlphaCorrection.LargeChange = 4
        Me.AlphaCorrection.Location = New System.Drawing.Point(16, 29)
        Me.AlphaCorrection.Maximum = 254
        Me.AlphaCorrection.Minimum = 4
        Me.AlphaCorrection.Name = "AlphaCorrection"
        Me.AlphaCorrection.Size = New System.Drawing.Size(166, 45)
        Me.AlphaCorrection.TabIndex = 4
        Me.AlphaCorrection.TickFrequency = 10
        Me.AlphaCorrection.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.AlphaCorrection.Value = 4
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Black
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Location = New System.Drawing.Point(31, 282)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(166, 50)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(160, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "B"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(97, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "G"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(39, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "R"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBlueValue
        '
        Me.lblBlueValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBlueValue.Location = New System.Drawing.Point(152, 246)
        Me.lblBlueValue.Name = "lblBlueValue"
        Me.lblBlueValue.Size = New System.Drawing.Size(45, 16)
        Me.lblBlueValue.TabIndex = 1
        Me.lblBlueValue.Text = "0"
        Me.lblBlueValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGreenValue
        '
        Me.lblGreenValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGreenValue.Location = New System.Drawing.Point(91, 246)
        Me.lblGreenValue.Name = "lblGreenValue"
        Me.lblGreenValue.Size = New System.Drawing.Size(45, 16)
        Me.lblGreenValue.TabIndex = 1
        Me.lblGreenValue.Text = "0"
        Me.lblGreenValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRedValue
        '
        Me.lblRedValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRedValue.Location = New System.Drawing.Point(31, 246)
        Me.lblRedValue.Name = "lblRedValue"
        Me.lblRedValue.Size = New System.Drawing.Size(45, 16)
        Me.lblRedValue.TabIndex = 1
        Me.lblRedValue.Text = "0"
        Me.lblRedValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BlueValue
        '
        Me.BlueValue.Location = New System.Drawing.Point(152, 37)
        Me.BlueValue.Maximum = 255
        Me.BlueValue.Name = "BlueValue"
        Me.BlueValue.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.BlueValue.Size = New System.Drawing.Size(45, 206)
        Me.BlueValue.TabIndex = 0
        Me.BlueValue.TickFrequency = 10
        Me.BlueValue.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'GreenValue
        '
        Me.GreenValue.Location = New System.Drawing.Point(91, 37)
        Me.GreenValue.Maximum = 255
        Me.GreenValue.Name = "GreenValue"
        Me.GreenValue.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.GreenValue.Size = New System.Drawing.Size(45, 206)
        Me.GreenValue.TabIndex = 0
        Me.GreenValue.TickFrequency = 10
        Me.GreenValue.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'RedValue
        '
        Me.RedValue.Location = New System.Drawing.Point(31, 37)
        Me.RedValue.Maximum = 255
        Me.RedValue.Name = "RedValue"
        Me.RedValue.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.RedValue.Size = New System.Drawing.Size(45, 206)
        Me.RedValue.TabIndex = 0
        Me.RedValue.TickFrequency = 10
        Me.RedValue.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'AlphaTools
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(794, 594)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "AlphaTools"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alpha channel correction"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.AlphaCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BlueValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GreenValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents AlphaCorrection As System.Windows.Forms.TrackBar
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBlueValue As System.Windows.Forms.Label
    Friend WithEvents lblGreenValue As System.Windows.Forms.Label
    Friend WithEvents lblRedValue As System.Windows.Forms.Label
    Friend WithEvents BlueValue As System.Windows.Forms.TrackBar
    Friend WithEvents GreenValue As System.Windows.Forms.TrackBar
    Friend WithEvents RedValue As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btBackTransparent As System.Windows.Forms.Button
    Friend WithEvents btBackColor As System.Windows.Forms.Button

End Class
