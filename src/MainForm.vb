' The form ties the project gallery (Project), the editor board (EditTable) and code export
' together, with cBwImage as the state they share. Adding, selecting or reloading an image first
' copies any unsaved editor changes back into the image shown until then, and only then loads the
' new image's Bwi into the editor. The export buttons do the same write-back, run a Compiler
' dialog for MikroBasic, MikroC or MikroPaskal output, and write the generated text as UTF-8.
' Display size, lock and border settings are kept in My.Settings between sessions. A project is
' saved through a Save As dialog while still blank, or straight to its file once opened.
Imports System.IO
Imports System.Text

Public Class MainForm
    ''' <summary>
    ''' Nothing whenever the editor is empty; new project, open project and removal of the shown
    ''' image reset it, so later write-backs are skipped.
    ''' </summary>
    Private cBwImage As BwImage                          'Contains the last bw image object selected
    Private mTitle As String = "TFT Image Tools"
    ''' <summary>
    ''' Lets SplitNameFromPath accept both Windows and forward-slash separators.
    ''' </summary>
    Private delimiters As Char() = {"\"c, "/"c}

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ret As MsgBoxResult

        ' Settings hold the drawable size, not the control size: the margin on each side is taken
        ' off. With a width of 132 and a margin of 5, 122 is stored; numTftWidth_ValueChanged adds
        ' the 10 back on load.
        My.Settings.tft_width = EditTable.Width - (2 * EditTable.GraphicMargin)
        My.Settings.tft_height = EditTable.Height - (2 * EditTable.GraphicMargin)
        My.Settings.tft_lock_size = chkLockSize.Checked
        My.Settings.tft_border = chkBorder.Checked
        ' Saved before the save prompt, so the settings persist whatever the user answers.
        My.Settings.Save()

        ' The prompt appears only for these three close reasons; other reasons close without
        ' asking. There is no Cancel choice, so answering No discards unsaved work.
        If e.CloseReason = CloseReason.UserClosing Or e.CloseReason = CloseReason.ApplicationExitCall Or e.CloseReason = CloseReason.FormOwnerClosing Then
            If Project.Empty = False Then
                ret = MsgBox("Do you want to save your work before exiting?", MsgBoxStyle.YesNo, mTitle)
                If ret = MsgBoxResult.Yes Then SaveProject()
            End If
        End If
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FullPath also supplies the title for a new project; SaveProject, CreateNewProject and
        ' OpenProject rebuild the title the same way.
        Me.Text = mTitle & " - " & Project.FullPath                                                                  'Set the title

        ' This folder is the starting directory of the save and open project dialogs.
        If System.IO.Directory.Exists(Application.StartupPath & "\Projects") = False Then                            'Check if the directory which contains the previous projects exists or create it
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Projects")
        End If

        ' The lock state is restored first. Assigning the stored sizes below raises ValueChanged,
        ' which resizes EditTable. A stored value outside a control's Minimum to Maximum range
        ' makes NumericUpDown throw.
        chkLockSize.Checked = My.Settings.tft_lock_size
        numTftHeight.Value = My.Settings.tft_height
        numTftWidth.Value = My.Settings.tft_width
        chkBorder.Checked = My.Settings.tft_border
    End Sub

    Private Sub numTftHeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTftHeight.ValueChanged
        ' Inverse of the closing computation: the margin is added on both sides around the
        ' drawable height.
        EditTable.Height = numTftHeight.Value + (2 * EditTable.GraphicMargin)
    End Sub

    Private Sub numTftWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTftWidth.ValueChanged
        EditTable.Width = numTftWidth.Value + (2 * EditTable.GraphicMargin)
    End Sub

    Private Sub chkBorder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBorder.CheckedChanged
        EditTable.GraphicBorder = chkBorder.Checked
    End Sub

    Private Sub chkRGB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRGB.CheckedChanged
        EditTable.RgbView = chkRGB.Checked
    End Sub

    Private Sub chkLockSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLockSize.CheckedChanged
        ' Any state other than Unchecked, Indeterminate included, locks both size spinners.
        If chkLockSize.CheckState <> CheckState.Unchecked Then
            numTftHeight.Enabled = False
            numTftWidth.Enabled = False
        Else
            numTftHeight.Enabled = True
            numTftWidth.Enabled = True
        End If
    End Sub

    Private Sub Project_OnImageAdded(ByVal sender As BwImage) Handles Project.OnImageAdded          'Call when a bw image gets selected on the project
        ' Both operands of And are evaluated, but the write-back runs only when an image is shown
        ' and edited. It must come before cBwImage is reassigned, or the edits would be lost or
        ' land in the wrong image.
        If (cBwImage IsNot Nothing) And EditTable.IsChanged Then cBwImage.Bwi = EditTable.GetBwi     'Set the changes to the cBwImage object if the picture is changed
        cBwImage = sender                                                                            'Set the selected image object to the changed variable
        EditTable.AddImage(cBwImage.Bwi)                                                             'Display the selected image in the editor board
    End Sub

    Private Sub Project_OnImageReloaded(ByVal sender As BwImage) Handles Project.OnImageReloaded
        ' Reloading needs the image's source file. If it is gone, only a message appears and the
        ' editor and cBwImage stay as they were.
        If File.Exists(sender.GetOriginalPath()) Then
            If (cBwImage IsNot Nothing) And EditTable.IsChanged Then cBwImage.Bwi = EditTable.GetBwi     'Set the changes to the Bw image object
            ' Reloads at the current spinner size, so the image matches the present display
            ' dimensions.
            sender.Reload(numTftWidth.Value, numTftHeight.Value)                                         'If the original file change reload it
            cBwImage = sender                                                                            'Set the new Bw image object
            EditTable.AddImage(cBwImage.Bwi)                                                             'Display the image
        Else
            MsgBox("This path doesn't exist")
        End If
    End Sub

    Private Sub Project_OnImageRemoved(ByVal sender As BwImage) Handles Project.OnImageRemoved      'Call when a bw image is removed from the project
        If cBwImage IsNot Nothing Then
            ' Matched by Name, not by reference, so removing any image with the same name clears
            ' the editor.
            If cBwImage.Name = sender.Name Then                                                      'Check if the name of the changed object is the one displayed on the editor board
                EditTable.Clear()                                                                    'If it is clear the editor board
                cBwImage = Nothing                                                                   'Set cBwImage to nothing
            End If
        End If
    End Sub

    Private Sub Project_OnImageSelected(ByVal sender As BwImage) Handles Project.OnImageSelected    'Call when a bw image is clicked
        If (cBwImage IsNot Nothing) And EditTable.IsChanged Then cBwImage.Bwi = EditTable.GetBwi     'Set the changes to the cBwImage object if the picture is changed
        cBwImage = sender                                                                            'Set the selected image object to the changed variable
        EditTable.AddImage(cBwImage.Bwi)
    End Sub

    Private Sub btImportNewImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImportNewImage.Click
        ' New images are sized to the current display dimensions from the spinners.
        Project.ImportNewImage(numTftWidth.Value, numTftHeight.Value)
    End Sub

    Private Sub chkMask_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMask.CheckedChanged
        EditTable.Mask = chkMask.Checked
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' CheckedChanged fires only when the value changes, so a stored False set in Load never
        ' reaches EditTable; this applies the border state once the form is visible.
        EditTable.GraphicBorder = chkBorder.Checked
    End Sub

    Private Sub btExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExit.Click       'Exit the application
        ' Application.Exit raises FormClosing with ApplicationExitCall, so settings are saved and
        ' the save prompt still appears.
        Application.Exit()
    End Sub

    Private Sub btNewProject_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btNewProject.Click
        Dim ret As MsgBoxResult

        ' Declining the prompt discards unsaved changes; the new project is created either way.
        If Project.Empty = False Then                                                               'Ask to save the project if required 
            ret = MsgBox("Do you want to save your work before creating a new project?", MsgBoxStyle.YesNo, mTitle)
            If ret = MsgBoxResult.Yes Then SaveProject()
        End If
        CreateNewProject()
    End Sub

    Private Sub btOpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpenProject.Click
        Dim ret As MsgBoxResult

        If Project.Empty = False Then                                                               'Ask to save the project if required 
            ret = MsgBox("Do you want to save your work before opening the project?", MsgBoxStyle.YesNo, mTitle)
            If ret = MsgBoxResult.Yes Then SaveProject()
        End If
        OpenProject()
    End Sub

    Private Sub btSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveProject.Click
        SaveProject()
    End Sub

    Private Sub btMikroBasic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMikroBasic.Click
        Dim cCompiler As Compiler
        Dim sfd_save As SaveFileDialog
        Dim strWr As StreamWriter
        Dim utf As UTF8Encoding
        Dim module_name As String

        ' Flushes editor changes into the current image object before the Compiler dialog runs. An
        ' empty project exports nothing.
        If (cBwImage IsNot Nothing) And EditTable.IsChanged Then cBwImage.Bwi = EditTable.GetBwi
        If Project.Empty = False Then
            cCompiler = New Compiler(Compiler.OutputCode.MikroBasic)

            If cCompiler.ShowDialog = DialogResult.OK Then
                sfd_save = New SaveFileDialog
                With sfd_save
                    .SupportMultiDottedExtensions = True
                    .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    .FileName = "resources"
                    .OverwritePrompt = True
                    ' / is floating-point division by 1000, so 2500 bytes shows as "2.5 Kb".
                    .Title = "Save resources - memory usage " & cCompiler.cTotalBytesLength / 1000 & " Kb"
                    .Filter = "Resource file (*.mbas)|*.mbas"
                    .FilterIndex = 0
                End With
                If sfd_save.ShowDialog = DialogResult.OK Then
                    ' False means no byte-order mark is written at the start of the file.
                    utf = New UTF8Encoding(False)
                    Try
                        module_name = SplitNameFromPath(sfd_save.FileName)
                        ' Drops the last five characters, the ".mbas" extension, so
                        ' "C:\x\resources.mbas" gives "module resources   ". This assumes the
                        ' saved name ends in that extension.
                        module_name = "module " & module_name.Substring(0, module_name.Length - 5) & "   "              '.mbas has 5 characters
                        ' Prepends the module header to the generated text. A new Compiler is
                        ' built on each click, so the header is added only once.
                        cCompiler.cReportResourceFile.Insert(0, module_name)
                        strWr = New StreamWriter(sfd_save.FileName, False, utf)
                        strWr.Write(cCompiler.cReportResourceFile.ToString)
                        strWr.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub btMikroC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMikroC.Click
        Dim cCompiler As Compiler
        Dim sfd_save As SaveFileDialog
        Dim strWr1, strWr2 As StreamWriter
        Dim utf As UTF8Encoding

        If (cBwImage IsNot Nothing) And EditTable.IsChanged Then cBwImage.Bwi = EditTable.GetBwi
        If Project.Empty = False Then
            cCompiler = New Compiler(Compiler.OutputCode.MikroC)

            If cCompiler.ShowDialog = DialogResult.OK Then
                sfd_save = New SaveFileDialog
                With sfd_save
                    .SupportMultiDottedExtensions = True
                    .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    .FileName = "resources"
                    .OverwritePrompt = True
                    .Title = "Save resources - memory usage " & cCompiler.cTotalBytesLength / 1000 & " Kb"
                    .Filter = "Resource file (*.*)|*.*"
                    .FilterIndex = 0
                End With
                If sfd_save.ShowDialog = DialogResult.OK Then
                    utf = New UTF8Encoding(False)
                    Try
                        ' The chosen name gets ".c" and ".h" appended, so "resources" produces
                        ' resources.c and resources.h. If the .c write throws, the .h file is not
                        ' written.
                        strWr1 = New StreamWriter(sfd_save.FileName & ".c", False, utf)
                        strWr1.Write(cCompiler.cReportResourceFile.ToString)
                        strWr1.Close()
                        strWr2 = New StreamWriter(sfd_save.FileName & ".h", False, utf)
                        strWr2.Write(cCompiler.cReportHeaderFile.ToString)
                        strWr2.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub btMikroPascal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMikroPascal.Click
        Dim cCompiler As Compiler
        Dim sfd_save As SaveFileDialog
        Dim strWr As StreamWriter
        Dim utf As UTF8Encoding
        Dim module_name As String

        If (cBwImage IsNot Nothing) And EditTable.IsChanged Then cBwImage.Bwi = EditTable.GetBwi
        If Project.Empty = False Then
            cCompiler = New Compiler(Compiler.OutputCode.MikroPaskal)

            If cCompiler.ShowDialog = DialogResult.OK Then
                sfd_save = New SaveFileDialog
                With sfd_save
                    .SupportMultiDottedExtensions = True
                    .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    .FileName = "resources"
                    .OverwritePrompt = True
                    .Title = "Save resources - memory usage " & cCompiler.cTotalBytesLength / 1000 & " Kb"
                    .Filter = "Resource file (*.mpas)|*.mpas"
                    .FilterIndex = 0
                End With
                If sfd_save.ShowDialog = DialogResult.OK Then
                    utf = New UTF8Encoding(False)
                    Try
                        module_name = SplitNameFromPath(sfd_save.FileName)
                        ' Same trimming as the MikroBasic export for ".mpas", so "resources.mpas"
                        ' gives "unit resources;   ".
                        module_name = "unit " & module_name.Substring(0, module_name.Length - 5) & ";   "              '.mpas has 5 characters
                        cCompiler.cReportResourceFile.Insert(0, module_name)
                        strWr = New StreamWriter(sfd_save.FileName, False, utf)
                        strWr.Write(cCompiler.cReportResourceFile.ToString)
                        strWr.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub btSdCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSdCard.Click
        Dim cCompiler As Compiler

        ' Runs the MikroC compiler dialog only to report the total byte count; no file is written.
        cCompiler = New Compiler(Compiler.OutputCode.MikroC)
        If cCompiler.ShowDialog = DialogResult.OK Then
            MsgBox(cCompiler.cTotalBytesLength.ToString)
        End If
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        HelpForm.Show()
    End Sub


#Region " Project Functions "
    Public Enum ProjectStatus
        _BLANK_PROJECT
        _OPENED_PROJECT
    End Enum

    ''' <summary>
    ''' Flushes editor changes, then saves according to the project status. An empty project is
    ''' never written.
    ''' </summary>
    Private Sub SaveProject()
        If (cBwImage IsNot Nothing) And EditTable.IsChanged Then cBwImage.Bwi = EditTable.GetBwi
        Select Case Project.Status
            Case ProjectGallery.ProjectStatus._BLANK_PROJECT
                If Project.Empty = False Then
                    Dim sdf_save As SaveFileDialog
                    Dim ret As Boolean

                    sdf_save = New SaveFileDialog
                    With sdf_save
                        .Filter = "Project files|*.bwp"
                        .AddExtension = True                                               'Add the extension .bwp automatically
                        .InitialDirectory = Application.StartupPath & "\Projects\"        'Set the initial folder which contains the projects
                        .Title = "Save Untitled Project As"
                    End With
                    With Project
                        If sdf_save.ShowDialog = DialogResult.OK Then
                            ' If SaveToFile returns False, the status stays blank, so the next
                            ' save asks for a file name again.
                            ret = .SaveToFile(sdf_save.FileName)
                            If ret Then
                                .Status = ProjectGallery.ProjectStatus._OPENED_PROJECT
                                Me.Text = mTitle & " - " & .FullPath
                            End If
                        End If
                    End With
                End If
            Case ProjectGallery.ProjectStatus._OPENED_PROJECT
                If Project.Empty = False Then Project.SaveToFile()
        End Select
    End Sub

    Private Sub CreateNewProject()
        ' The editor and cBwImage are cleared along with the project, so no later write-back can
        ' target an image from the old project.
        Project.Clear()
        EditTable.Clear()
        cBwImage = Nothing
        Me.Text = Me.mTitle & " - " & Project.FullPath
    End Sub

    Private Sub OpenProject()
        Dim ofd_open As OpenFileDialog
        Dim ret As Boolean

        ofd_open = New OpenFileDialog
        With ofd_open
            .Filter = "Project files|*.bwp"
            .AddExtension = False
            .InitialDirectory = Application.StartupPath & "\Projects\"
            .Title = "Open Existing Project"
        End With
        If ofd_open.ShowDialog = DialogResult.OK Then
            ' The title changes only on a successful load, but the editor is cleared whenever a
            ' file was picked, even if loading failed.
            ret = Project.LoadFromFile(ofd_open.FileName)
            If ret Then Me.Text = Me.mTitle & " - " & Project.FullPath
            If cBwImage IsNot Nothing Then
                EditTable.Clear()
                cBwImage = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the last path segment; the MikroBasic and MikroPascal exports use it to build their
    ''' module or unit header.
    ''' </summary>
    Private Function SplitNameFromPath(ByVal FullPath As String) As String
        Dim temp() As String
        Dim Name As String = ""

        If FullPath IsNot "" Then
            ' The path is split on backslashes and slashes, so "C:\a\resources.mbas" and
            ' "/a/resources.mbas" give "resources.mbas". A path without either is returned whole.
            temp = FullPath.Split(delimiters)
            Name = temp(temp.Length - 1)
        End If

        Return Name
    End Function

#End Region


End Class
