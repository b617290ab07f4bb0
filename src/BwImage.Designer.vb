<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BwImage
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.btEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.btReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.btRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btSelect, Me.btEdit, Me.btReload, Me.btRemove})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(118, 92)
        '
        'btSelect
        '
        Me.btSelect.Name = "btSelect"
        Me.btSelect.Size = New System.Drawing.Size(117, 22)
        Me.btSelect.Text = "Select"
        '
        'btEdit
        '
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(117, 22)
        Me.btEdit.Text = "Edit"
        '
        'btReload
        '
        Me.btReload.Name = "btReload"
        Me.btReload.Size = New System.Drawing.Size(117, 22)
        Me.btReload.Text = "Reload"
        '
        'btRemove
        '
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(117, 22)
        Me.btRemove.Text = "Remove"
        '
        'BwImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "BwImage"
        Me.Size = New System.Drawing.Size(100, 100)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
