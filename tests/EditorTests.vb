''' <summary>
''' Drives the EditTools control through its toolbar buttons and its non-public mouse handlers, then
''' checks either the editor's BwI bitmap or a bitmap drawn from the whole control. Drag and Drawn
''' both work in control coordinates, which sit GraphicMargin pixels past image coordinates. Each
''' tool test keeps the same order: press the tool button, drag, then press Accept or Discard. The
''' alpha dialog is modal, so that test answers it through Support.Answering while the click is
''' still running. The last test calls AlphaTools.RGB24C directly, with no form.
''' </summary>
Public Class EditorTests
    Private Shared Function Drawn(editor As EditTools) As Bitmap
        Dim canvas As New Bitmap(editor.Width, editor.Height)
        ' The control is drawn at its own size, so image pixel (x, y) is read back at (margin + x,
        ' margin + y).
        editor.DrawToBitmap(canvas, New Rectangle(Point.Empty, editor.Size))
        Return canvas
    End Function

    ''' <summary>
    ''' A drag with the left button between two image points, through the editor's mouse handlers.
    ''' </summary>
    Private Shared Sub Drag(editor As EditTools, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
        ' The handlers take control coordinates, so the margin is added to each image point.
        Dim m As Integer = editor.GraphicMargin
        ' One move between down and up carries the end point, and the up repeats it.
        Mouse(editor, "OnMouseDown", MouseButtons.Left, m + x1, m + y1)
        Mouse(editor, "OnMouseMove", MouseButtons.Left, m + x2, m + y2)
        Mouse(editor, "OnMouseUp", MouseButtons.Left, m + x2, m + y2)
    End Sub

    <Fact>
    Public Sub EditorDrawsTheImageAtTheMarginAndTheRgbView()
        Dim form = Started()
        Dim image = Pattern(40, 30)
        ' A half-transparent red pixel: it is drawn unlike opaque red by default, and opaque with
        ' the same red once chkRGB is on.
        image.SetPixel(1, 0, Color.FromArgb(128, 200, 0, 0))
        form.EditTable.AddImage(New BwI(image, "shown"))
        Dim m As Integer = form.EditTable.GraphicMargin

        Dim canvas = Drawn(form.EditTable)
        Assert.Equal(image.GetPixel(39, 29).ToArgb, canvas.GetPixel(m + 39, m + 29).ToArgb)
        Assert.NotEqual(Color.FromArgb(255, 200, 0, 0).ToArgb, canvas.GetPixel(m + 1, m).ToArgb)

        form.chkRGB.Checked = True
        canvas = Drawn(form.EditTable)
        Dim shown = canvas.GetPixel(m + 1, m)
        Assert.Equal(255, CInt(shown.A))
        ' The range allows for rounding of the red channel when it is drawn.
        Assert.InRange(CInt(shown.R), 198, 201)
        Assert.Equal(0, shown.G + CInt(shown.B))
    End Sub

    <Fact>
    Public Sub ResizeKeepsTheRatio()
        Dim form = Started()
        Dim editor = form.EditTable
        editor.AddImage(New BwI(Pattern(40, 30), "resized"))
        editor.btResize.PerformClick()
        ' Dragging from x 30 to x 20 on a 40 x 30 image gives a width of 20, and the ratio gives a
        ' height of 30 * 20 / 40 = 15.
        Drag(editor, 30, 5, 20, 5)
        editor.btAccept.PerformClick()
        Assert.Equal(New Size(20, 15), editor.GetBwi.BitMap.Size)
        ' An accepted resize marks the editor as changed.
        Assert.True(editor.IsChanged)

        ' Left of the image the mask keeps the full width, as where a drag starts.
        editor.btResize.PerformClick()
        Drag(editor, 10, 5, -10, 5)
        editor.btAccept.PerformClick()
        Assert.Equal(New Size(20, 15), editor.GetBwi.BitMap.Size)
    End Sub

    <Fact>
    Public Sub CropCutsTheDraggedRectangleAndDiscardKeepsTheImage()
        Dim form = Started()
        Dim editor = form.EditTable
        Dim source = Pattern(40, 30)
        editor.AddImage(New BwI(source, "cropped"))
        Dim image = editor.GetBwi.BitMap

        editor.btCrop.PerformClick()
        Drag(editor, 5, 4, 15, 12)
        editor.btDiscard.PerformClick()
        ' Discard keeps the very Bitmap object, not just equal pixels.
        Assert.Same(image, editor.GetBwi.BitMap)

        editor.btCrop.PerformClick()
        ' The drag runs from the lower right to the upper left, and the cut still spans (5, 4) to
        ' (15, 12): 10 x 8 pixels, with (15, 12) itself left out, so cut (9, 7) is source (14,
        ' 11).
        Drag(editor, 15, 12, 5, 4)
        editor.btAccept.PerformClick()
        Dim cut = editor.GetBwi.BitMap
        Assert.Equal(New Size(10, 8), cut.Size)
        Assert.Equal(source.GetPixel(5, 4).ToArgb, cut.GetPixel(0, 0).ToArgb)
        Assert.Equal(source.GetPixel(14, 11).ToArgb, cut.GetPixel(9, 7).ToArgb)
    End Sub

    <Fact>
    Public Sub AlphaCorrectionOkHandsTheCorrectedImageToTheEditor()
        Dim form = Started()
        Dim image = Pattern(4, 1)
        image.SetPixel(1, 0, Color.FromArgb(40, 200, 0, 0))
        image.SetPixel(2, 0, Color.FromArgb(128, 200, 0, 0))
        form.EditTable.AddImage(New BwI(image, "alpha"))
        ' btAlpha opens AlphaTools modally and does not return until it closes, so the answer is
        ' set up before the click.
        Answering(Sub(dialog)
                      Dim tools = CType(dialog, AlphaTools)
                      ' With threshold 64, the alpha 40 pixel becomes all zero, the alpha 128
                      ' pixel becomes opaque and the opaque pixel stays as it was.
                      tools.AlphaCorrection.Value = 64
                      tools.OK_Button.PerformClick()
                  End Sub, Sub() form.EditTable.btAlpha.PerformClick())
        Dim corrected = form.EditTable.GetBwi.BitMap
        Assert.Equal(image.GetPixel(0, 0).ToArgb, corrected.GetPixel(0, 0).ToArgb)
        Assert.Equal(0, corrected.GetPixel(1, 0).ToArgb)
        Assert.Equal(255, CInt(corrected.GetPixel(2, 0).A))
        Assert.True(form.EditTable.IsChanged)
    End Sub

    <Fact>
    Public Sub AlphaRulesKeepOpaqueClearAtTheThresholdAndBlendTheRest()
        Dim image As New Bitmap(4, 1)
        image.SetPixel(0, 0, Color.FromArgb(255, 10, 20, 30))
        image.SetPixel(1, 0, Color.FromArgb(64, 200, 0, 0))
        image.SetPixel(2, 0, Color.FromArgb(65, 200, 0, 0))
        image.SetPixel(3, 0, Color.FromArgb(128, 255, 0, 0))
        ' The first argument is the background that partly transparent pixels are blended over,
        ' the second the alpha threshold.
        Dim result = New AlphaTools(image).RGB24C(Color.FromArgb(50, 50, 50), 64)
        Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb, result.GetPixel(0, 0).ToArgb)
        ' Alpha equal to the threshold, 64, still clears the pixel to all zero.
        Assert.Equal(0, result.GetPixel(1, 0).ToArgb)
        ' 255 * 128 / 256 + 50 * 127 / 256 = 152.3 and 50 * 127 / 256 = 24.8, rounded.
        Assert.Equal(Color.FromArgb(255, 152, 25, 25).ToArgb, result.GetPixel(3, 0).ToArgb)
        ' Alpha 65, one above the threshold, is blended and comes out opaque.
        Assert.Equal(255, CInt(result.GetPixel(2, 0).A))
    End Sub
End Class
