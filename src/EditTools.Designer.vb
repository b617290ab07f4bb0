<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditTools
    Inherits System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support 
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub
    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btResize = New System.Windows.Forms.ToolStripMenuItem
        Me.btCrop = New System.Windows.Forms.ToolStripMenuItem
        Me.btAlpha = New System.Windows.Forms.ToolStripMenuItem
        Me.btOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.btBwiFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.btBmpFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.btJpgFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.btCancelMode = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btAccept = New System.Windows.Forms.ToolStripMenuItem
        Me.btDiscard = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btResize, Me.btCrop, Me.btAlpha, Me.btOutput, Me.btCancelMode})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(163, 114)
        '
        'btResize
        '
        Me.btResize.Name = "btResize"
        Me.btResize.Size = New System.Drawing.Size(162, 22)
        Me.btResize.Text = "Resize"
        '
        'btCrop
        '
        Me.btCrop.Name = "btCrop"
        Me.btCrop.Size = New System.Drawing.Size(162, 22)
        Me.btCrop.Text = "Crop"
        '
        'btAlpha
        '
        Me.btAlpha.Name = "btAlpha"
        Me.btAlpha.Size = New System.Drawing.Size(162, 22)
        Me.btAlpha.Text = "Alpha correction"
        '
        'btOutput
        '
        Me.btOutput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btBwiFormat, Me.btBmpFormat, Me.btJpgFormat})
        Me.btOutput.Name = "btOutput"
        Me.btOutput.Size = New System.Drawing.Size(162, 22)
        Me.btOutput.Text = "Output format"
        '
        'btBwiFormat
        '
        Me.btBwiFormat.Name = "btBwiFormat"
        Me.btBwiFormat.Size = New System.Drawing.Size(99, 22)
        Me.btBwiFormat.Text = "Bwi"
        '
        'btBmpFormat
        '
        Me.btBmpFormat.Name = "btBmpFormat"
        Me.btBmpFormat.Size = New System.Drawing.Size(99, 22)
        Me.btBmpFormat.Text = "Bmp"
        '
        'btJpgFormat
        '
        Me.btJpgFormat.Enabled = False
        Me.btJpgFormat.Name = "btJpgFormat"
        Me.btJpgFormat.Size = New System.Drawing.Size(99, 22)
        Me.btJpgFormat.Text = "Jpg"
        '
        'btCancelMode
        '
        Me.btCancelMode.Name = "btCancelMode"
        Me.btCancelMode.Size = New System.Drawing.Size(162, 22)
        Me.btCancelMode.Text = "Cancel"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btAccept, Me.btDiscard})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(161, 48)
        '
        'btAccept
        '
        Me.btAccept.Image = My.Resources.Resources._15_Tick_16x16
        Me.btAccept.Name = "btAccept"
        Me.btAccept.Size = New System.Drawing.Size(160, 22)
        Me.btAccept.Text = "Accept changes"
        '
        'btDiscard
        '
        Me.btDiscard.Image = My.Resources.Resources._14_Delete_16x16
        Me.btDiscard.Name = "btDiscard"
        Me.btDiscard.Size = New System.Drawing.Size(160, 22)
        Me.btDiscard.Text = "Discard changes"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 500
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btResize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btCrop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btAlpha As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btCancelMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btAccept As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btDiscard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btBwiFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btBmpFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btJpgFormat As System.Windows.Forms.ToolStripMenuItem

End Class
