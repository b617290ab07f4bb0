Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Settings = TFT_Image_Tools.My.MySettings

''' <summary>
''' Covers the start of the main form, the display size and border controls, the settings stored on
''' closing, and the help window.
''' </summary>
Public Class MainFormTests
    <Fact>
    Public Sub StartOpensTheDefaultMainFormWithTheStoredDisplaySize()
        ' Resetting the settings makes the stored display size the default 320 x 240.
        Settings.Default.Reset()
        Dim form = Started()
        Dim app = Global.TFT_Image_Tools.My.MyProject.Application
        ' OnCreateMainForm runs through reflection, and MainForm must then be the form the tests
        ' already started, not a second one.
        GetType(WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Assert.Same(form, GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app))

        Assert.Equal(320D, form.numTftWidth.Value)
        Assert.Equal(240D, form.numTftHeight.Value)
        ' The editor is the display size plus the margin on both sides.
        Assert.Equal(320 + 2 * form.EditTable.GraphicMargin, form.EditTable.Width)
        Assert.Equal(240 + 2 * form.EditTable.GraphicMargin, form.EditTable.Height)
        ' The size lock is on by default, which disables the width field.
        Assert.False(form.numTftWidth.Enabled)
        Assert.True(form.EditTable.GraphicBorder)
        Assert.Equal("TFT Image Tools - Untitled", form.Text)
        ' The empty editor takes mouse moves right after the start.
        Mouse(form.EditTable, "OnMouseMove", MouseButtons.None, 60, 60)
    End Sub

    <Fact>
    Public Sub DisplaySizeResizesTheEditorAndClosingStoresIt()
        Dim form = Started()
        form.chkLockSize.Checked = False
        Assert.True(form.numTftWidth.Enabled And form.numTftHeight.Enabled)
        form.numTftWidth.Value = 128
        form.numTftHeight.Value = 96
        ' 128 x 96 display gives an editor of 128 + 2 margins by 96 + 2 margins.
        Assert.Equal(New Size(128 + 2 * form.EditTable.GraphicMargin, 96 + 2 * form.EditTable.GraphicMargin), form.EditTable.Size)
        form.chkLockSize.Checked = True
        Assert.False(form.numTftWidth.Enabled Or form.numTftHeight.Enabled)
        form.chkBorder.Checked = False
        Assert.False(form.EditTable.GraphicBorder)

        Gallery(form, New BwImage(ImageFile("exit.png", Pattern(4, 4)), 128, 96))
        ' With an image in the gallery, closing asks about saving; No closes without saving.
        Dim question = Answer("No", Sub() form.Close())
        Assert.Equal("Do you want to save your work before exiting?", question)
        Assert.True(form.IsDisposed)
        ' Closing stored the size, the lock and the border in the settings.
        Assert.Equal(128, Settings.Default.tft_width)
        Assert.Equal(96, Settings.Default.tft_height)
        Assert.True(Settings.Default.tft_lock_size)
        Assert.False(Settings.Default.tft_border)
        ' Resetting again so later tests start from the defaults.
        Settings.Default.Reset()
    End Sub

    <Fact>
    Public Sub HelpShowsTheHelpWindow()
        Dim form = Started()
        form.btHelp.PerformClick()
        Dim help = Global.TFT_Image_Tools.My.MyProject.Forms.HelpForm
        Assert.True(help.Visible)
        ' Closing the help window so it is not left open for later tests.
        help.Close()
    End Sub
End Class
