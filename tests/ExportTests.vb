Imports Code = TFT_Image_Tools.Compiler.OutputCode

''' <summary>
''' Exports a 3 x 2 image through the Compiler dialog for MikroC, MikroBasic and MikroPaskal, as BWI
''' bytes and as BMP words, and checks the run-length coding on larger images.
''' </summary>
Public Class ExportTests
    Private Shared ReadOnly NL As String = Environment.NewLine
    ''' <summary>
    ''' The expected MikroC bytes of Logo in the BWI format, 22 values over two lines.
    ''' </summary>
    Private Const BwiLines As String = "0x42, 0x57, 0x49, 0x00, 0x03, 0x00, 0x02, 0xF8, 0x00, 0xF8, 0x00, 0xF8, 0x00, 0x00, 0x1F, 0x00, 0x00, " & vbCrLf & "0x00, 0x01, 0x45, 0x4F, 0x46 "
    ''' <summary>
    ''' Eight 16-bit words, 16 bytes: 3 and 2, then the six pixels row by row.
    ''' </summary>
    Private Const BmpLine As String = "0x0003, 0x0002, 0xF800, 0xF800, 0xF800, 0x001F, 0x0000, 0x0001 "

    ''' <summary>
    ''' Red, red, red over blue, transparent and opaque black (which the export writes as 1).
    ''' </summary>
    Private Shared Function Logo() As BwImage
        Dim image As New Bitmap(3, 2)
        For x As Integer = 0 To 2
            image.SetPixel(x, 0, Color.Red)
        Next
        image.SetPixel(0, 1, Color.Blue)
        ' Pixel (1, 1) keeps the new Bitmap's fully transparent value.
        image.SetPixel(2, 1, Color.Black)
        ' A 3 x 2 image already fits 320 x 240, so the import keeps its size.
        Return New BwImage(ImageFile("logo.png", image), 320, 240)
    End Function

    Private Shared Function Generated(comment As String) As String
        Return comment & "Generated with TFT Image Tools v1.03" & vbCrLf & NL & comment & "Width 3px; Height 2px" & vbCrLf
    End Function

    ''' <summary>
    ''' Each export of the gallery declares the array as given and lists the values, in the order and
    ''' the lines given.
    ''' </summary>
    Private Shared Sub AssertExports(values As String, length As UInteger, c As String, basic As String, pascal As String)
        Dim compiled = Export(Code.MikroC)
        ' The resource file holds the declaration and the values; the header file holds the
        ' declaration only.
        Assert.Equal(Generated("//") & c & " = {" & vbCrLf & values & vbCrLf & "};" & vbCrLf, compiled.cReportResourceFile.ToString)
        Assert.Equal(Generated("//") & c & ";" & vbCrLf, compiled.cReportHeaderFile.ToString)
        ' The length is counted in bytes, so the BMP case expects 16 for 8 words.
        Assert.Equal(length, compiled.cTotalBytesLength)
        Assert.Equal(Generated("'") & basic & " = (" & vbCrLf & values & vbCrLf & ") code" & vbCrLf & "implements" & vbCrLf & NL & vbCrLf & "end." & NL,
                     Export(Code.MikroBasic).cReportResourceFile.ToString)
        Assert.Equal(Generated("//") & pascal & " = (" & vbCrLf & values & vbCrLf & "); code;" & vbCrLf & "implementation" & vbCrLf & NL & vbCrLf & "end.",
                     Export(Code.MikroPaskal).cReportResourceFile.ToString)
    End Sub

    <Fact>
    Public Sub ExportsWriteTheImageAsBwiBytesAndAsBmpWords()
        Dim form = Started()
        Dim thumb As BwImage = Gallery(form, Logo())(0)
        AssertExports(BwiLines, 22, "const code char logo_bwi[22]", "const logo_bwi as byte[22]", "const logo_bwi : array[22] of byte")
        ' Output picks the array name's suffix and its element type.
        thumb.Bwi.Output = BwI.Extension.bmp
        AssertExports(BmpLine, 16, "const code unsigned int logo_bmp[8]", "const logo_bmp as word[8]", "const logo_bmp : array[8] of word")
        form.Project.Clear()
    End Sub

    <Fact>
    Public Sub OutputFormatMenuChangesWhatTheExportWrites()
        Dim form = Started()
        Dim thumb As BwImage = Gallery(form, Logo())(0)
        ' Selecting the thumbnail loads it into the editor, and the format buttons then act on its
        ' image.
        thumb.btSelect.PerformClick()
        form.EditTable.btBmpFormat.PerformClick()
        Assert.Contains("const code unsigned int logo_bmp[8]", Export(Code.MikroC).cReportHeaderFile.ToString)
        form.EditTable.btBwiFormat.PerformClick()
        Assert.Contains("const code char logo_bwi[22]", Export(Code.MikroC).cReportHeaderFile.ToString)
        form.Project.Clear()
    End Sub

    ''' <summary>
    ''' The arguments are count and color pairs, laid row by row into a 20-row image: 4 + 1 + 592 +
    ''' 1 + 2 = 600 pixels give 30 x 20, and 66000 give 3300 x 20.
    ''' </summary>
    Private Shared Function BwiOf(ParamArray runs As Object()) As String
        Dim pixels As New List(Of Color)
        For i As Integer = 0 To runs.Length - 1 Step 2
            pixels.AddRange(Enumerable.Repeat(CType(runs(i + 1), Color), runs(i)))
        Next
        Dim image As New Bitmap(pixels.Count \ 20, 20)
        For i As Integer = 0 To pixels.Count - 1
            image.SetPixel(i Mod image.Width, i \ image.Width, pixels(i))
        Next
        Dim form = Started()
        Gallery(form, New BwImage(New BwI(image, "rle")))
        ' Bytes keeps each two-digit hex value of the report, in order.
        Dim written = Bytes(Export(Code.MikroC).cReportResourceFile.ToString)
        form.Project.Clear()
        Return written
    End Function

    <Fact>
    Public Sub RleWritesRunCountsAndEscapesLongRuns()
        ' A A A A B, then 592 C, D, E E (E transparent): counts after the second of two equal pixels.
        Assert.Equal("42 57 49 00 1E 00 14 F8 00 F8 00 02 07 E0 00 1F 00 1F FF 02 4E 00 01 00 00 00 00 00 45 4F 46",
                     BwiOf(4, Color.Red, 1, Color.Lime, 592, Color.Blue, 1, Color.Black, 2, Color.Transparent))
        ' A run stops at 65535 repeats, and the next equal pixel starts a new one.
        Assert.Equal("42 57 49 0C E4 00 14 F8 00 F8 00 FF FF FF F8 00 FF 01 CE 45 4F 46", BwiOf(66000, Color.Red))
    End Sub

    <Fact>
    Public Sub RleWritesImagesOf24By24OrFewerPixelsRaw()
        ' 480 pixels make a 24 x 20 image, within 24 x 24, so every pixel is written with no run
        ' counts.
        Dim written = BwiOf(480, Color.Red)
        Assert.Equal("42 57 49 00 18 00 14 " & String.Join(" ", Enumerable.Repeat("F8 00", 480)) & " 45 4F 46", written)
    End Sub

    <Fact>
    Public Sub ColorZeroIsKeptForTransparentPixels()
        ' Opaque black maps to 1, not 0, so 0 is left for transparent; 0xFFFF8000 keeps red 11111,
        ' green 100000 and blue 00000, which is 0xFC00.
        Assert.Equal(0US, ColorFunctions.ARGBTo565ColorV3(0))
        Assert.Equal(1US, ColorFunctions.ARGBTo565ColorV3(Color.Black.ToArgb))
        Assert.Equal(&HFC00US, ColorFunctions.ARGBTo565ColorV3(&HFFFF8000))
    End Sub
End Class
