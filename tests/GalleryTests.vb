''' <summary>
''' Covers image thumbnails in the project gallery: how an import fits a file to the display size,
''' what each thumbnail button does to the thumbnail and to the editor, and how a project is saved,
''' emptied and opened again. The thumbnails come from Support.Gallery, whose save and reload wire
''' their buttons to the gallery. Message boxes are answered through Support.Answer, which returns
''' their text for checking. Foreign checks that a project file holding another type builds nothing.
''' </summary>
Public Class GalleryTests
    <Fact>
    Public Sub ImportFitsTheImageToTheDisplayAndNamesItFromTheFile()
        ' 800 x 400 is scaled by 320 / 800, giving 320 x 160, which also fits the height of 240.
        Dim wide As New BwImage(ImageFile("wide.png", New Bitmap(800, 400)), 320, 240)
        Assert.Equal(New Size(320, 160), wide.Bwi.BitMap.Size)
        Assert.Equal("wide", wide.Name)
        Assert.Equal("wide.png", wide.GetOriginalName)
        ' A smaller image is never enlarged.
        Dim small As New BwImage(ImageFile("small.tiff", New Bitmap(40, 30)), 320, 240)
        Assert.Equal(New Size(40, 30), small.Bwi.BitMap.Size)
        Assert.Equal("small", small.Name)
    End Sub

    <Fact>
    Public Sub ThumbnailMenuSelectsReloadsEditsAndRemoves()
        Dim form = Started()
        Dim first As String = ImageFile("first.png", Pattern(40, 30))
        Dim second As String = ImageFile("second.png", Pattern(20, 10))
        Dim thumbs = Gallery(form, New BwImage(first, 320, 240), New BwImage(second, 320, 240))
        Dim a As BwImage = thumbs(0), b As BwImage = thumbs(1)

        b.btSelect.PerformClick()
        Assert.Same(b.Bwi, form.EditTable.GetBwi)

        ' Reload reads the source again at the current W x H.
        Pattern(600, 300).Save(second, Imaging.ImageFormat.Png)
        form.chkLockSize.Checked = False
        ' The lock is cleared first so the width can change; 600 x 300 scaled to a width of 300
        ' gives 300 x 150.
        form.numTftWidth.Value = 300
        b.btReload.PerformClick()
        Assert.Equal(New Size(300, 150), b.Bwi.BitMap.Size)
        ' The reload changes the pixels but keeps the same BwI, which the editor still shows.
        Assert.Same(b.Bwi, form.EditTable.GetBwi)
        b.btEdit.PerformClick()

        File.Delete(first)
        ' With the file gone, the reload shows this message and the image keeps its 40 x 30.
        Assert.Equal("This path doesn't exist", Answer("OK", Sub() a.btReload.PerformClick()))
        Assert.Equal(New Size(40, 30), a.Bwi.BitMap.Size)

        ' Removing the image that the editor shows clears the editor; another leaves it.
        a.btRemove.PerformClick()
        ' The editor showed b, so removing a leaves it there.
        Assert.Same(b.Bwi, form.EditTable.GetBwi)
        b.btRemove.PerformClick()
        Assert.Equal(0, thumbs.Count)
        ' The editor keeps a BwI, but with no bitmap.
        Assert.Null(form.EditTable.GetBwi.BitMap)
    End Sub

    <Fact>
    Public Sub ProjectSavesOpensAndStartsNew()
        Dim form = Started()
        Dim logo As New BwImage(ImageFile("logo.png", Pattern(40, 30)), 320, 240)
        Dim icon As New BwImage(ImageFile("icon.png", Pattern(8, 6)), 320, 240)
        icon.Bwi.Output = BwI.Extension.bmp
        Gallery(form, logo, icon)
        Dim project As String = form.Project.FullPath
        ' The file is deleted first, so its existence proves that the save wrote it.
        File.Delete(project)
        form.btSaveProject.PerformClick()
        Assert.True(File.Exists(project))

        ' Answering No creates the new project without saving.
        Assert.Equal("Do you want to save your work before creating a new project?", Answer("No", Sub() form.btNewProject.PerformClick()))
        Assert.True(form.Project.Empty)
        Assert.Equal("TFT Image Tools - Untitled", form.Text)

        Assert.True(form.Project.LoadFromFile(project))
        Dim thumbs = form.Project.FlowLayoutPanel1.Controls
        Assert.Equal(2, thumbs.Count)
        Dim opened As BwI = CType(thumbs(1), BwImage).Bwi
        ' The names, the order and the output format of each thumbnail survive the save and the
        ' load.
        Assert.Equal({"logo", "icon"}, {CType(thumbs(0), BwImage).Bwi.Name, opened.Name})
        Assert.Equal(BwI.Extension.bwi, CType(thumbs(0), BwImage).Bwi.Output)
        Assert.Equal(BwI.Extension.bmp, opened.Output)
        Assert.Equal(icon.Bwi.BitMap.GetPixel(7, 5), opened.BitMap.GetPixel(7, 5))

        ' A file holding another type builds nothing, and the open project stays.
        Dim other As String = Folder & "/other.bwp"
        Using file As New FileStream(other, FileMode.Create)
            ' A serialized list holding a type the project does not use.
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(file, New ArrayList From {New Foreign})
        End Using
        Answer("OK", Sub() Assert.False(form.Project.LoadFromFile(other)))
        ' Built is still false, so no Foreign was deserialized.
        Assert.False(Foreign.Built)
        Assert.Equal(2, thumbs.Count)
        form.Project.Clear()
    End Sub

    <Serializable>
    Public Class Foreign
        ''' <summary>
        ''' Shared and never reset; only Deserialized sets it.
        ''' </summary>
        Public Shared Built As Boolean

        <Runtime.Serialization.OnDeserialized>
        Private Sub Deserialized(context As Runtime.Serialization.StreamingContext)
            Built = True
        End Sub
    End Class
End Class
