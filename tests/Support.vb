Imports System.Reflection
Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers that reach the program the way it joins itself: My.Forms' default MainForm, the
''' gallery that a project file fills, the Compiler dialog and the modal windows it opens.
''' </summary>
Friend Module Support
    Friend ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "tft-tests-" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>
    ''' A fresh default MainForm on this thread, shown, so its Load has run.
    ''' </summary>
    Function Started() As TFT_Image_Tools.MainForm
        Dim forms = Global.TFT_Image_Tools.My.MyProject.Forms
        forms.MainForm.Project.Clear()
        forms.MainForm = Nothing
        forms.MainForm.Show()
        Return forms.MainForm
    End Function

    Function Pattern(width As Integer, height As Integer) As Bitmap
        Dim image As New Bitmap(width, height)
        For y As Integer = 0 To height - 1
            For x As Integer = 0 To width - 1
                image.SetPixel(x, y, Color.FromArgb(255, x * 6 Mod 256, y * 8 Mod 256, 100))
            Next
        Next
        Return image
    End Function

    Function ImageFile(name As String, image As Bitmap) As String
        Dim file As String = Folder & "/" & name
        image.Save(file, Imaging.ImageFormat.Png)
        Return file
    End Function

    ''' <summary>
    ''' Puts the thumbnails into the gallery and reads them back as a project file does, so each
    ''' thumbnail's menu is joined to the gallery as after an import.
    ''' </summary>
    Function Gallery(form As TFT_Image_Tools.MainForm, ParamArray thumbnails As BwImage()) As Control.ControlCollection
        form.Project.FlowLayoutPanel1.Controls.AddRange(thumbnails)
        Dim project As String = Folder & "/gallery.bwp"
        Assert.True(form.Project.SaveToFile(project))
        Assert.True(form.Project.LoadFromFile(project))
        Return form.Project.FlowLayoutPanel1.Controls
    End Function

    Sub Mouse(target As Control, handler As String, button As MouseButtons, x As Integer, y As Integer)
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Runs action and hands the first modal window that it opens to respond.
    ''' </summary>
    Sub Answering(respond As Action(Of Form), action As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each window As Form In Application.OpenForms
                                       If window.Modal Then
                                           timer.Stop()
                                           respond(window)
                                           Exit Sub
                                       End If
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
    End Sub

    ''' <summary>
    ''' Answers the message box that action shows with the button given, and returns its text
    ''' (Mono's message box keeps it in msgbox_text).
    ''' </summary>
    Function Answer(button As String, action As Action) As String
        Dim message As String = Nothing
        Answering(Sub(box)
                      message = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                      For Each control As Control In box.Controls
                          If control.Text = button Then CType(control, Button).PerformClick()
                      Next
                  End Sub, action)
        Return message
    End Function

    ''' <summary>
    ''' Runs the Compiler dialog over the default MainForm's gallery, as the export buttons do.
    ''' </summary>
    Function Export(code As Compiler.OutputCode) As Compiler
        Dim dialog As New Compiler(code)
        Assert.Equal(DialogResult.OK, dialog.ShowDialog())
        Return dialog
    End Function

    Function Bytes(report As String) As String
        Return String.Join(" ", From m As Match In Regex.Matches(report, "0x([0-9A-F]{2})(?![0-9A-F])") Select m.Groups(1).Value)
    End Function
End Module
