Imports System.IO
Imports System.IO.Directory
Imports TFT_Image_Tools.ProjectGallery

Public Class ProjectGallery
    ''' <summary>
    ''' Folder of the most recently imported image; while it is empty, the import dialog opens in
    ''' the user's Documents folder instead.
    ''' </summary>
    Private LastPath As String = ""

    ''' <summary>
    ''' These four events pass on the thumbnail involved. Selected, Removed and Reloaded from each
    ''' thumbnail are relayed through the private Thumb handlers below.
    ''' </summary>
    Public Event OnImageAdded(ByVal sender As BwImage)
    Public Event OnImageRemoved(ByVal sender As BwImage)
    Public Event OnImageSelected(ByVal sender As BwImage)
    Public Event OnImageReloaded(ByVal sender As BwImage)

    Public Enum ProjectStatus
        _BLANK_PROJECT = 0
        _OPENED_PROJECT = 1
    End Enum

    Private pFullPath As String = "Untitled"
    Private pStatus As ProjectStatus = ProjectStatus._BLANK_PROJECT

    Public Property Status() As ProjectStatus
        Get
            Return Me.pStatus
        End Get
        Set(ByVal value As ProjectStatus)
            Me.pStatus = value
        End Set
    End Property

    Public Property FullPath() As String
        Get
            Return Me.pFullPath
        End Get
        Set(ByVal value As String)
            Me.pFullPath = value
        End Set
    End Property

    ''' <summary>
    ''' True when the panel holds no thumbnail controls.
    ''' </summary>
    Public ReadOnly Property Empty() As Boolean
        Get
            If FlowLayoutPanel1.Controls.Count > 0 Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Sub ImportNewImage(ByVal TFT_Width As Integer, ByVal TFT_Height As Integer)
        Dim fdImportImage As New OpenFileDialog
        fdImportImage.Filter = "Images|*.bmp;*.gif;*.jpg;*.png;*.tiff"

        If LastPath = "" Then
            fdImportImage.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Else : fdImportImage.InitialDirectory = LastPath
        End If
        fdImportImage.Title = "Import new image"


        ' A cancelled dialog adds nothing and leaves LastPath unchanged.
        If fdImportImage.ShowDialog = DialogResult.OK Then
            ' This tests the dialog's CheckFileExists setting, which defaults to True, so the
            ' branch runs whenever the dialog returns OK.
            If fdImportImage.CheckFileExists Then
                Dim fi As New FileInfo(fdImportImage.FileName)
                LastPath = fi.DirectoryName
                ' Every thumbnail, whether imported here or built in LoadFromFile, gets the same
                ' three handlers before it joins the panel. Without them, its selection, removal
                ' and reload would not reach this gallery's events.
                Dim newimage As New BwImage(fdImportImage.FileName, TFT_Width, TFT_Height)
                AddHandler newimage.Selected, AddressOf ThumbSelect
                AddHandler newimage.Removed, AddressOf ThumbRemove
                AddHandler newimage.Reloaded, AddressOf ThumbReload
                FlowLayoutPanel1.Controls.Add(newimage)
                RaiseEvent OnImageAdded(newimage)

            End If
        End If
    End Sub

    Private Sub ThumbSelect(ByVal sender As BwImage)
        RaiseEvent OnImageSelected(sender)
    End Sub

    Private Sub ThumbRemove(ByVal sender As BwImage)
        ' The OnImageRemoved event is raised even for a thumbnail that is no longer in the panel.
        If FlowLayoutPanel1.Controls.Contains(sender) Then
            FlowLayoutPanel1.Controls.Remove(sender)
        End If
        ' Listeners are told before Dispose runs, so they still receive a live control.
        RaiseEvent OnImageRemoved(sender)
        sender.Dispose()
    End Sub

    Private Sub ThumbReload(ByVal sender As BwImage)
        RaiseEvent OnImageReloaded(sender)
    End Sub

    Public Sub Clear()
        ' The controls are copied out first so they can be disposed after the panel's collection
        ' is emptied. With no thumbnails, the bound is -1 and the array is empty, so the loop does
        ' nothing.
        Dim thumbnails(FlowLayoutPanel1.Controls.Count - 1) As Control
        FlowLayoutPanel1.Controls.CopyTo(thumbnails, 0)
        If FlowLayoutPanel1.Controls.Count > 0 Then FlowLayoutPanel1.Controls.Clear()
        For Each thumbnail As Control In thumbnails
            thumbnail.Dispose()
        Next
        ' Besides the thumbnails, this resets the project to its untitled, blank state.
        pFullPath = "Untitled"
        pStatus = ProjectStatus._BLANK_PROJECT
    End Sub

    ''' <summary>
    ''' Returns each thumbnail's StructureData in panel order. This is the same list SaveToFile
    ''' serializes.
    ''' </summary>
    Public Function GetProjectStructure() As ArrayList
        Dim result As New ArrayList
        For Each itm As BwImage In FlowLayoutPanel1.Controls
            result.Add(itm.Bwi.StructureData)
        Next
        Return result
    End Function

    Public Function SaveToFile(ByVal Path As String) As Boolean
        Dim data As New ArrayList

        Dim result As Boolean = False

        For Each itm As BwImage In FlowLayoutPanel1.Controls
            data.Add(itm.Bwi.StructureData)
        Next

        ' The stream is opened outside the Try, so an error opening the file goes to the caller
        ' instead of a message box. FileMode.Create replaces any existing file.
        Dim fs As New FileStream(Path, FileMode.Create)
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            formatter.Serialize(fs, data)
            result = True
            ' The new path is kept only after a successful write. Status is left unchanged.
            pFullPath = Path
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            fs.Close()
        End Try
        Return result
    End Function

    Public Function SaveToFile() As Boolean
        Dim data As New ArrayList

        Dim result As Boolean = False

        For Each itm As BwImage In FlowLayoutPanel1.Controls
            data.Add(itm.Bwi.StructureData)
        Next

        ' This overload writes to whatever path the project currently holds, which is "Untitled"
        ' for a blank project.
        Dim fs As New FileStream(Me.pFullPath, FileMode.Create)
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            formatter.Serialize(fs, data)
            result = True
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            fs.Close()
        End Try
        Return result
    End Function

    Public Function LoadFromFile(ByVal Path As String) As Boolean

        Dim result As Boolean = False

        Dim data As New ArrayList

        Dim fs As New FileStream(Path, FileMode.Open)
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        formatter.Binder = New ProjectBinder
        Try
            ' If Deserialize throws, data stays the empty list made above. Clear is then skipped
            ' and result remains False.
            data = formatter.Deserialize(fs)
            Clear() 'only once the file is read, so a file that can't be read leaves the gallery as it was
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            fs.Close()
        End Try

        ' A readable file holding zero entries also returns False, even though Clear has already
        ' run.
        If data.Count > 0 Then
            Try
                For i As Integer = 0 To data.Count - 1
                    ' Entries are rebuilt in saved order. If any entry fails to convert, the
                    ' thumbnails added before it remain, and the path and status are not updated.
                    Dim tmp As New BwI(CType(data.Item(i), BwI.Data))
                    Dim nimg As New BwImage(tmp)
                    AddHandler nimg.Selected, AddressOf ThumbSelect
                    AddHandler nimg.Removed, AddressOf ThumbRemove
                    AddHandler nimg.Reloaded, AddressOf ThumbReload
                    FlowLayoutPanel1.Controls.Add(nimg)
                Next
                result = True

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        If result Then
            pFullPath = Path
            pStatus = ProjectStatus._OPENED_PROJECT
        End If
        Return result
    End Function

    ''' <summary>
    ''' A project file holds an ArrayList of BwI.Data, so the formatter builds only these types from it.
    ''' </summary>
    Private Class ProjectBinder
        Inherits Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Matching uses only the full type name and ignores assemblyName. Any type outside the
        ''' four listed ends deserialization with an exception, which LoadFromFile reports.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            For Each allowed As Type In {GetType(ArrayList), GetType(BwI.Data), GetType(BwI.Extension), GetType(Bitmap)}
                If typeName = allowed.FullName Then Return allowed
            Next
            Throw New Runtime.Serialization.SerializationException(typeName & " is not part of a project")
        End Function
    End Class
End Class
