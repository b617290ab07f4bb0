' Builds source-code text for a set of images inside a progress dialog, as constant arrays for the
' MikroC, MikroBasic or MikroPaskal output kinds. Load collects the images and sums their lengths,
' Shown starts the BackgroundWorker, DoWork runs Compile, and RunWorkerCompleted closes the dialog
' with OK. Compile picks one generator per image from the output kind and the image's Output
' setting. The RLE generators pack pixels with GetRleBytesFromBitmap and the BMP generators use
' GetUShortFromBitmap. Each pixel read adds one to Progress, which is reported back to drive the
' bar, and the caller reads the public StringBuilders and byte total once the dialog has closed.
Imports System.Text

Public Class Compiler
    ''' <summary>
    ''' Set only by the constructor; it selects both the per-image generator and the file prologue
    ''' and epilogue that Compile writes.
    ''' </summary>
    Private cOutputCode As OutputCode
    ''' <summary>
    ''' Total size in bytes of the array data written: one per RLE byte and two per 16-bit word, so
    ''' a 10x10 image as words adds (100 + 2) * 2 = 204.
    ''' </summary>
    Public cTotalBytesLength As UInt32
    ''' <summary>
    ''' Main generated text. It is rebuilt from empty on every Compile call and holds partial output
    ''' if Compile fails midway.
    ''' </summary>
    Public cReportResourceFile As StringBuilder
    ''' <summary>
    ''' Receives declarations without initializers, and only for MikroC output; for the other kinds
    ''' it stays empty apart from nothing at all.
    ''' </summary>
    Public cReportHeaderFile As StringBuilder

    ''' <summary>
    ''' Sum of the Length of every image in the panel. Zero means there is nothing to do, and Shown
    ''' then closes the dialog with Cancel.
    ''' </summary>
    Private TotalLength As UInt32 = 0
    ''' <summary>
    ''' Snapshot of the images taken on Load, so the worker thread walks this list rather than the
    ''' panel's controls.
    ''' </summary>
    Private BwIList As ArrayList
    ''' <summary>
    ''' Running count of pixels read across all images. It is passed to ReportProgress as a raw
    ''' value, not as a percentage.
    ''' </summary>
    Private Progress As UInt32 = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Requests cancellation of the worker, then closes the dialog with Cancel; the worker code
    ''' itself never reads a cancellation flag.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        BackgroundWorker1.CancelAsync()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The output kind must be given here because Compile reads it and no other member sets it.
    ''' </summary>
    Public Sub New(ByVal OutputCodeType As OutputCode)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.cOutputCode = OutputCodeType

    End Sub

    ''' <summary>
    ''' Runs before the dialog is shown, gathering each image from the main form's panel in panel
    ''' order, which becomes the order of the generated arrays.
    ''' </summary>
    Private Sub Compiler_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        BwIList = New System.Collections.ArrayList
        Dim tmp As BwImage

        ' The loop variable is typed BwImage, so any control in the panel that is not a BwImage
        ' makes the cast throw.
        For Each tmp In MainForm.Project.FlowLayoutPanel1.Controls
            TotalLength += tmp.Bwi.Length
            BwIList.Add(tmp.Bwi)
        Next

        If TotalLength > 0 Then
            ' The extra 1 keeps Maximum above zero and above any progress value equal to
            ' TotalLength.
            ProgressBar1.Maximum = TotalLength + 1
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            Label1.Text = "Please wait ..."
            ' Shows 0% at start; the same percentage formula is reused in ProgressChanged.
            Me.Text = "Processing: " + CInt((ProgressBar1.Value * 100 / ProgressBar1.Maximum)).ToString() + "%"
        End If
    End Sub

    ''' <summary>
    ''' Starts the work only after the form is visible, so the UI thread can paint the bar while the
    ''' worker runs.
    ''' </summary>
    Private Sub Compiler_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If TotalLength > 0 Then
            ' Forces the label and bar to paint before the worker starts.
            Me.Refresh()
            BackgroundWorker1.RunWorkerAsync()
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so Compile must not touch controls directly except through Invoke
    ''' or ReportProgress.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Compile()
    End Sub

    ''' <summary>
    ''' ProgressPercentage carries the pixel count, which is converted to a percentage for the title
    ''' and used as the bar value directly. With Maximum 1001 and 500 pixels read, 500 * 100 / 1001
    ''' = 49.95, which CInt rounds to 50%.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Me.Text = "Processing: " + CInt((e.ProgressPercentage * 100 / ProgressBar1.Maximum)).ToString() + "%"
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Fires after DoWork returns, including after a caught failure inside Compile, so OK is set
    ''' here unless the Invoke in a catch has already closed the form.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes a one-line prologue for the chosen language, then one array per image in list order,
    ''' then the closing lines that Basic and Pascal need.
    ''' </summary>
    Private Sub Compile()
        cReportResourceFile = New StringBuilder(String.Empty)
        cReportHeaderFile = New StringBuilder(String.Empty)

        Select Case cOutputCode
            Case OutputCode.MikroBasic
                cReportResourceFile.AppendLine("'Generated with TFT Image Tools v1.03" + vbCrLf)
            Case OutputCode.MikroC
                cReportResourceFile.AppendLine("//Generated with TFT Image Tools v1.03" + vbCrLf)
                cReportHeaderFile.AppendLine("//Generated with TFT Image Tools v1.03" + vbCrLf)
            Case OutputCode.MikroPaskal
                cReportResourceFile.AppendLine("//Generated with TFT Image Tools v1.03" + vbCrLf)
        End Select

        ' Reset before the loop so repeated Compile calls do not accumulate totals from earlier
        ' runs.
        cTotalBytesLength = 0
        Try
            ' The Output value chooses the packing: bwi gives run-length bytes and anything else
            ' gives raw 16-bit words.
            For Each BwI As BwI In BwIList
                Select Case cOutputCode
                    Case OutputCode.MikroC
                        If (BwI.Output = BwI.Extension.bwi) Then
                            GenerateMikroC_BWI(BwI)
                        Else
                            GenerateMikroC_BMP(BwI)
                        End If

                    Case OutputCode.MikroBasic
                        If (BwI.Output = BwI.Extension.bwi) Then
                            GenerateMikroBasic_BWI(BwI)
                        Else
                            GenerateMikroBasic_BMP(BwI)
                        End If
                    Case OutputCode.MikroPaskal
                        If (BwI.Output = BwI.Extension.bwi) Then
                            GenerateMikroPascal_BWI(BwI)
                        Else
                            GenerateMikroPascal_BMP(BwI)
                        End If
                    ' SdCard produces no text for an image, but it still gets the prologue-free,
                    ' epilogue-free result.
                    Case OutputCode.SdCard
                End Select
            Next

            ' MikroC needs no closing text, while the Basic and Pascal units end with the
            ' implementation keyword and end.
            Select Case cOutputCode
                Case OutputCode.MikroBasic
                    cReportResourceFile.AppendLine(vbCrLf + "implements" + vbCrLf)
                    cReportResourceFile.AppendLine(vbCrLf + "end.")
                Case OutputCode.MikroC
                Case OutputCode.MikroPaskal
                    cReportResourceFile.AppendLine(vbCrLf + "implementation" + vbCrLf)
                    cReportResourceFile.Append(vbCrLf + "end.")
            End Select

            ' Keeps the worker alive one more second, so RunWorkerCompleted, which closes the
            ' dialog, fires no sooner than that.
            Threading.Thread.Sleep(1000)
        Catch ex As Exception
            ' Any failure stops the remaining images, shows the message and closes the dialog with
            ' Cancel; the builders keep whatever was appended so far.
            BackgroundWorker1.CancelAsync()
            MsgBox(ex.Message)
            Me.Invoke(Sub() 'this runs on the worker's thread, and the dialog belongs to the UI thread
                          Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                          Me.Close()
                      End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Emits one MikroC byte array named after the image with the _bwi suffix, plus its declaration
    ''' in the header builder. The array length in brackets is the exact RLE buffer length.
    ''' </summary>
    Private Sub GenerateMikroC_BWI(ByVal image As BwI)
        Dim buff As Byte()
        Dim i As UInt32
        Dim counter As Integer
        buff = GetRleBytesFromBitmap(image.BitMap)

        cReportResourceFile.Append("//Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        cReportResourceFile.Append("const code char " + image.Name + "_bwi[" + buff.Length.ToString + "] = {" + vbCrLf)

        cReportHeaderFile.Append("//Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        cReportHeaderFile.Append("const code char " + image.Name + "_bwi[" + buff.Length.ToString + "];" + vbCrLf)


        ' Adds the byte count, one per array element, to the running total.
        cTotalBytesLength += buff.Length
        counter = 0
        i = 0
        Do While i <= buff.Length - 1
            ' counter reaches 17 after 17 values, so lines hold 17 two-digit values. For 40 bytes
            ' that gives rows of 17, 17 and 6.
            If counter > 16 Then
                cReportResourceFile.Append(vbCrLf)
                counter = 0
            End If

            cReportResourceFile.Append("0x" + buff(i).ToString("X2") + ", ")
            counter += 1
            i += 1
        Loop

        ' Every value is appended as "0x.., ", so the last character is a space. Removing one
        ' character at Length-2 drops the final comma and leaves the space before the closing
        ' brace.
        If cReportResourceFile.Chars(cReportResourceFile.Length - 1) = " " Then
            cReportResourceFile.Remove(cReportResourceFile.Length - 2, 1)
        Else
            cReportResourceFile.Remove(cReportResourceFile.Length - 3, 2)
        End If

        cReportResourceFile.Append(vbCrLf + "};" + vbCrLf)
    End Sub

    ''' <summary>
    ''' Same layout as the byte version, but with 16-bit words from GetUShortFromBitmap. The first
    ''' two words are width and height, so the length is pixels + 2.
    ''' </summary>
    Private Sub GenerateMikroC_BMP(ByVal image As BwI)
        Dim buff As UInt16()
        Dim i As UInt32
        Dim counter As Integer
        buff = GetUShortFromBitmap(image.BitMap)

        cReportResourceFile.Append("//Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        cReportResourceFile.Append("const code unsigned int " + image.Name + "_bmp[" + buff.Length.ToString + "] = {" + vbCrLf)

        cReportHeaderFile.Append("//Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        cReportHeaderFile.Append("const code unsigned int " + image.Name + "_bmp[" + buff.Length.ToString + "];" + vbCrLf)


        ' Two bytes per word; a 4x3 image gives 14 words and adds 28.
        cTotalBytesLength += buff.Length * 2
        counter = 0
        i = 0
        Do While i <= buff.Length - 1
            ' Wraps after 9 values here, against 17 in the other generators, because each
            ' four-digit word takes more room.
            If counter > 8 Then
                cReportResourceFile.Append(vbCrLf)
                counter = 0
            End If

            cReportResourceFile.Append("0x" + buff(i).ToString("X4") + ", ")
            counter += 1
            i += 1
        Loop

        If cReportResourceFile.Chars(cReportResourceFile.Length - 1) = " " Then
            cReportResourceFile.Remove(cReportResourceFile.Length - 2, 1)
        Else
            cReportResourceFile.Remove(cReportResourceFile.Length - 3, 2)
        End If

        cReportResourceFile.Append(vbCrLf + "};" + vbCrLf)
    End Sub

    ''' <summary>
    ''' Basic counterpart of the MikroC byte array, using a quote for the comment and parentheses
    ''' for the initializer. No header declaration is written for this kind.
    ''' </summary>
    Private Sub GenerateMikroBasic_BWI(ByVal image As BwI)
        Dim buff As Byte()
        Dim i As UInt32
        Dim counter As Integer
        buff = GetRleBytesFromBitmap(image.BitMap)

        cReportResourceFile.Append("'Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        ' The bracket length must match the number of values emitted below, which is the full RLE
        ' buffer including its header and footer bytes.
        cReportResourceFile.Append("const " + image.Name + "_bwi as byte[" + buff.Length.ToString + "] = (" + vbCrLf)

        cTotalBytesLength += buff.Length
        counter = 0
        i = 0
        Do While i <= buff.Length - 1
            If counter > 16 Then
                cReportResourceFile.Append(vbCrLf)
                counter = 0
            End If

            cReportResourceFile.Append("0x" + buff(i).ToString("X2") + ", ")
            counter += 1
            i += 1
        Loop

        If cReportResourceFile.Chars(cReportResourceFile.Length - 1) = " " Then
            cReportResourceFile.Remove(cReportResourceFile.Length - 2, 1)
        Else
            cReportResourceFile.Remove(cReportResourceFile.Length - 3, 2)
        End If

        ' Closes the initializer and places the constant in code memory; arrays follow each other
        ' with no separator line.
        cReportResourceFile.Append(vbCrLf + ") code")
    End Sub


    ''' <summary>
    ''' Basic word array, wrapping after 17 values like the byte arrays.
    ''' </summary>
    Private Sub GenerateMikroBasic_BMP(ByVal image As BwI)
        Dim buff As UInt16()
        Dim i As UInt32
        Dim counter As Integer
        buff = GetUShortFromBitmap(image.BitMap)

        cReportResourceFile.Append("'Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        cReportResourceFile.Append("const " + image.Name + "_bmp as word[" + buff.Length.ToString + "] = (" + vbCrLf)

        cTotalBytesLength += buff.Length * 2
        counter = 0
        i = 0
        Do While i <= buff.Length - 1
            If counter > 16 Then
                cReportResourceFile.Append(vbCrLf)
                counter = 0
            End If

            cReportResourceFile.Append("0x" + buff(i).ToString("X4") + ", ")
            counter += 1
            i += 1
        Loop

        If cReportResourceFile.Chars(cReportResourceFile.Length - 1) = " " Then
            cReportResourceFile.Remove(cReportResourceFile.Length - 2, 1)
        Else
            cReportResourceFile.Remove(cReportResourceFile.Length - 3, 2)
        End If

        cReportResourceFile.Append(vbCrLf + ") code")
    End Sub


    ''' <summary>
    ''' Pascal byte array, using the same RLE buffer, wrapping and trailing-comma trim as the other
    ''' byte generators.
    ''' </summary>
    Private Sub GenerateMikroPascal_BWI(ByVal image As BwI)
        Dim buff As Byte()
        Dim i As UInt32
        Dim counter As Integer
        buff = GetRleBytesFromBitmap(image.BitMap)

        cReportResourceFile.Append("//Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        ' Pascal's array[n] syntax here takes the element count directly from the buffer length.
        cReportResourceFile.Append("const " + image.Name + "_bwi : array[" + buff.Length.ToString + "] of byte = (" + vbCrLf)

        cTotalBytesLength += buff.Length
        counter = 0
        i = 0
        Do While i <= buff.Length - 1
            If counter > 16 Then
                cReportResourceFile.Append(vbCrLf)
                counter = 0
            End If

            cReportResourceFile.Append("0x" + buff(i).ToString("X2") + ", ")
            counter += 1
            i += 1
        Loop

        If cReportResourceFile.Chars(cReportResourceFile.Length - 1) = " " Then
            cReportResourceFile.Remove(cReportResourceFile.Length - 2, 1)
        Else
            cReportResourceFile.Remove(cReportResourceFile.Length - 3, 2)
        End If

        ' Each Pascal constant is terminated with a semicolon after the code qualifier.
        cReportResourceFile.Append(vbCrLf + "); code;")
    End Sub

    ''' <summary>
    ''' Pascal word array: the width and height words come first, then one RGB565 word per pixel.
    ''' </summary>
    Private Sub GenerateMikroPascal_BMP(ByVal image As BwI)
        Dim buff As UInt16()
        Dim i As UInt32
        Dim counter As Integer
        buff = GetUShortFromBitmap(image.BitMap)

        cReportResourceFile.Append("//Width " + image.BitMap.Width.ToString + "px; Height " + image.BitMap.Height.ToString + "px" + vbCrLf)
        cReportResourceFile.Append("const " + image.Name + "_bmp : array[" + buff.Length.ToString + "] of word = (" + vbCrLf)

        cTotalBytesLength += buff.Length * 2
        counter = 0
        i = 0
        Do While i <= buff.Length - 1
            If counter > 16 Then
                cReportResourceFile.Append(vbCrLf)
                counter = 0
            End If

            cReportResourceFile.Append("0x" + buff(i).ToString("X4") + ", ")
            counter += 1
            i += 1
        Loop

        If cReportResourceFile.Chars(cReportResourceFile.Length - 1) = " " Then
            cReportResourceFile.Remove(cReportResourceFile.Length - 2, 1)
        Else
            cReportResourceFile.Remove(cReportResourceFile.Length - 3, 2)
        End If

        cReportResourceFile.Append(vbCrLf + "); code;")
    End Sub

    ''' <summary>
    ''' Loads the bitmap from a file path and packs it the same way as the Bitmap overload, but with
    ''' a raw-storage limit of 255 pixels and no progress reporting.
    ''' </summary>
    Private Function GetRleBytesFromBitmap(ByVal File As String) As Byte()
        Dim sBmp As Bitmap = New Bitmap(File)
        Dim buff As Byte() = New Byte() {}
        Dim Pixel1, Pixel2 As UInt16
        Dim Pixel2p As UInt16
        Dim WidthMax, HeightMax As UInt16
        Dim BufferPos As UInt32
        Dim GroupSize As UInt16
        Dim X, Y As UInt16

        ' CUShort throws for a side longer than 65535, so both sides must fit in 16 bits.
        HeightMax = CUShort(sBmp.Height)
        WidthMax = CUShort(sBmp.Width)

        X = 0
        Y = 0

        Dim PicturePixels As UInt32 = CUInt(WidthMax) * CUInt(HeightMax)
        Dim NextPixels As UInt32 = 0

        BufferPos = 0

        'Header

        ReDim Preserve buff(BufferPos + 3 - 1)
        BufferPos += 3
        buff(BufferPos - 3) = &H42
        buff(BufferPos - 2) = &H57
        buff(BufferPos - 1) = &H49

        ReDim Preserve buff(BufferPos + 2 - 1)
        BufferPos += 2
        buff(BufferPos - 2) = CByte((WidthMax >> 8) And &HFF)
        buff(BufferPos - 1) = CByte(WidthMax And &HFF)

        ReDim Preserve buff(BufferPos + 2 - 1)
        BufferPos += 2
        buff(BufferPos - 2) = CByte((HeightMax >> 8) And &HFF)
        buff(BufferPos - 1) = CByte(HeightMax And &HFF)

        ' Images of at most 255 pixels are stored as raw big-endian RGB565 words with no run
        ' counts.
        If PicturePixels <= 255 Then

            Try

                For Y = 0 To HeightMax - 1
                    For X = 0 To WidthMax - 1
                        Pixel1 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

                        ReDim Preserve buff(BufferPos + 2 - 1)
                        BufferPos += 2
                        buff(BufferPos - 2) = CByte((Pixel1 >> 8) And &HFF)
                        buff(BufferPos - 1) = CByte(Pixel1 And &HFF)

                    Next
                Next

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else

            NextPixels = 1

            Pixel1 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

            ReDim Preserve buff(BufferPos + 2 - 1)
            BufferPos += 2
            buff(BufferPos - 2) = CByte((Pixel1 >> 8) And &HFF)
            buff(BufferPos - 1) = CByte(Pixel1 And &HFF)

            X = X + 1
            NextPixels += 1

            Pixel2 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

            ReDim Preserve buff(BufferPos + 2 - 1)
            BufferPos += 2
            buff(BufferPos - 2) = CByte((Pixel2 >> 8) And &HFF)
            buff(BufferPos - 1) = CByte(Pixel2 And &HFF)

            Try
                Do While (True)

                    If Pixel2 = Pixel1 Then
                        GroupSize = 0
                        Pixel2p = Pixel1 'a pair at the very end has no further pixel to read
                        Do While NextPixels < PicturePixels And GroupSize < &HFFFF

                            'read pixel
                            NextPixels += 1
                            X = X + 1

                            If X = WidthMax Then
                                X = 0
                                Y = Y + 1
                            End If

                            Pixel2p = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

                            If Pixel2p = Pixel1 Then
                                GroupSize += 1
                            Else
                                Exit Do
                            End If


                        Loop

                        If GroupSize < &HFF Then
                            ReDim Preserve buff(BufferPos + 1 - 1)
                            BufferPos += 1
                            buff(BufferPos - 1) = CByte(GroupSize And &HFF)
                        Else
                            ReDim Preserve buff(BufferPos + 3 - 1)
                            BufferPos += 3
                            buff(BufferPos - 3) = &HFF
                            buff(BufferPos - 2) = CByte((GroupSize >> 8) And &HFF)
                            buff(BufferPos - 1) = CByte(GroupSize And &HFF)
                        End If

                        If Pixel2p <> Pixel1 Then
                            ReDim Preserve buff(BufferPos + 2 - 1)
                            BufferPos += 2
                            buff(BufferPos - 2) = CByte((Pixel2p >> 8) And &HFF)
                            buff(BufferPos - 1) = CByte(Pixel2p And &HFF)
                            Pixel1 = Pixel2p
                        End If

                    Else
                        Pixel1 = Pixel2
                    End If


                    If NextPixels < PicturePixels Then
                        X = X + 1

                        If X = WidthMax Then
                            X = 0
                            Y = Y + 1
                        End If

                        NextPixels += 1

                        Pixel2 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

                        ReDim Preserve buff(BufferPos + 2 - 1)
                        BufferPos += 2
                        buff(BufferPos - 2) = CByte((Pixel2 >> 8) And &HFF)
                        buff(BufferPos - 1) = CByte(Pixel2 And &HFF)
                    Else
                        Exit Do
                    End If
                Loop
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        sBmp.Dispose() 'frees the file

        'Footer
        ReDim Preserve buff(BufferPos + 3 - 1)
        BufferPos += 3
        buff(BufferPos - 3) = &H45
        buff(BufferPos - 2) = &H4F
        buff(BufferPos - 1) = &H46

        Return buff
    End Function


    ''' <summary>
    ''' Packs a bitmap as three marker bytes, width and height as big-endian 16-bit values, the
    ''' pixel data, and three closing marker bytes. Pixels are converted to 16-bit RGB565 by
    ''' ColorFunctions and read row by row.
    ''' </summary>
    Private Function GetRleBytesFromBitmap(ByVal sBmp As Bitmap) As Byte()
        Dim buff As Byte() = New Byte() {}
        Dim Pixel1, Pixel2 As UInt16
        Dim Pixel2p As UInt16
        Dim WidthMax, HeightMax As UInt16
        Dim BufferPos As UInt32
        Dim GroupSize As UInt16
        Dim X, Y As UInt16


        ' Both sides are narrowed to 16 bits, and CUShort throws if either exceeds 65535.
        HeightMax = CUShort(sBmp.Height)
        WidthMax = CUShort(sBmp.Width)

        X = 0
        Y = 0

        Dim PicturePixels As UInt32 = CUInt(WidthMax) * CUInt(HeightMax)
        Dim NextPixels As UInt32 = 0

        BufferPos = 0

        'Header

        ReDim Preserve buff(BufferPos + 3 - 1)
        ' The buffer grows by exactly the bytes written at each step, so BufferPos always equals
        ' buff.Length.
        BufferPos += 3
        buff(BufferPos - 3) = &H42
        buff(BufferPos - 2) = &H57
        buff(BufferPos - 1) = &H49

        ' High byte first: a width of 320 (0x0140) is written as 01 40.
        ReDim Preserve buff(BufferPos + 2 - 1)
        BufferPos += 2
        buff(BufferPos - 2) = CByte((WidthMax >> 8) And &HFF)
        buff(BufferPos - 1) = CByte(WidthMax And &HFF)

        ReDim Preserve buff(BufferPos + 2 - 1)
        BufferPos += 2
        buff(BufferPos - 2) = CByte((HeightMax >> 8) And &HFF)
        buff(BufferPos - 1) = CByte(HeightMax And &HFF)

        ' Up to 576 pixels (24x24) are stored raw. A 24x24 image gives 7 + 1152 + 3 = 1162 bytes,
        ' while 25x24 = 600 pixels takes the run-length branch.
        If PicturePixels <= 24 * 24 Then

            Try

                For Y = 0 To HeightMax - 1
                    For X = 0 To WidthMax - 1
                        Pixel1 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

                        Progress += 1

                        ReDim Preserve buff(BufferPos + 2 - 1)
                        BufferPos += 2
                        buff(BufferPos - 2) = CByte((Pixel1 >> 8) And &HFF)
                        buff(BufferPos - 1) = CByte(Pixel1 And &HFF)

                    Next

                    ' Progress is reported once per row in the raw path.
                    BackgroundWorker1.ReportProgress(Progress)
                Next

            Catch ex As Exception
                BackgroundWorker1.CancelAsync()
                MsgBox(ex.Message)
                Me.Invoke(Sub() 'this runs on the worker's thread, and the dialog belongs to the UI thread
                              Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                              Me.Close()
                          End Sub)

            End Try
        Else

            ' Run-length scheme: every pixel is written as a word until two equal words appear in
            ' a row. A count of the further repeats follows those two words, and then the pixel
            ' that ended the run. A reader therefore expects a count after each equal pair.
            NextPixels = 1

            Pixel1 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

            Progress += 1

            ReDim Preserve buff(BufferPos + 2 - 1)
            BufferPos += 2
            buff(BufferPos - 2) = CByte((Pixel1 >> 8) And &HFF)
            buff(BufferPos - 1) = CByte(Pixel1 And &HFF)

            ' The second pixel is read from the same row, X = 1, without a wrap check.
            X = X + 1
            NextPixels += 1

            Pixel2 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

            Progress += 1

            ReDim Preserve buff(BufferPos + 2 - 1)
            BufferPos += 2
            buff(BufferPos - 2) = CByte((Pixel2 >> 8) And &HFF)
            buff(BufferPos - 1) = CByte(Pixel2 And &HFF)

            Try
                Do While (True)

                    ' For the sequence A A A A B, this writes A, A, then reads two more A pixels
                    ' (GroupSize 2) and stops on B. It then writes count 02 followed by B, and B
                    ' becomes the new comparison pixel.
                    If Pixel2 = Pixel1 Then
                        GroupSize = 0
                        Pixel2p = Pixel1 'a pair at the very end has no further pixel to read
                        ' X wraps to the next row at WidthMax, so pixels are read row by row and
                        ' runs can cross row boundaries. A run stops at 65535 repeats, the most that
                        ' the count holds, and the next equal pixel starts a new run.
                        Do While NextPixels < PicturePixels And GroupSize < &HFFFF

                            'read pixel
                            NextPixels += 1
                            X = X + 1

                            If X = WidthMax Then
                                X = 0
                                Y = Y + 1
                            End If

                            Pixel2p = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

                            Progress += 1

                            If Pixel2p = Pixel1 Then
                                GroupSize += 1
                            Else
                                Exit Do
                            End If


                        Loop

                        ' Counts 0 to 254 take one byte, and 255 is reserved as an escape before a
                        ' big-endian 16-bit count. A run of 300 repeats (0x012C) is written as FF
                        ' 01 2C.
                        If GroupSize < &HFF Then
                            ReDim Preserve buff(BufferPos + 1 - 1)
                            BufferPos += 1
                            buff(BufferPos - 1) = CByte(GroupSize And &HFF)
                        Else
                            ReDim Preserve buff(BufferPos + 3 - 1)
                            BufferPos += 3
                            buff(BufferPos - 3) = &HFF
                            buff(BufferPos - 2) = CByte((GroupSize >> 8) And &HFF)
                            buff(BufferPos - 1) = CByte(GroupSize And &HFF)
                        End If

                        ' When the run ended on the last pixel of the image, Pixel2p still equals
                        ' Pixel1 and nothing follows the count.
                        If Pixel2p <> Pixel1 Then
                            ReDim Preserve buff(BufferPos + 2 - 1)
                            BufferPos += 2
                            buff(BufferPos - 2) = CByte((Pixel2p >> 8) And &HFF)
                            buff(BufferPos - 1) = CByte(Pixel2p And &HFF)
                            Pixel1 = Pixel2p
                        End If

                    Else
                        ' Unequal pair: the later pixel becomes the reference for comparison with
                        ' the next pixel read.
                        Pixel1 = Pixel2
                    End If


                    ' Reads and writes one more pixel for the next comparison, wrapping X to the
                    ' next row at WidthMax; the loop ends once every pixel has been read.
                    If NextPixels < PicturePixels Then
                        X = X + 1

                        If X = WidthMax Then
                            X = 0
                            Y = Y + 1
                        End If

                        NextPixels += 1

                        Pixel2 = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb)

                        Progress += 1

                        ReDim Preserve buff(BufferPos + 2 - 1)
                        BufferPos += 2
                        buff(BufferPos - 2) = CByte((Pixel2 >> 8) And &HFF)
                        buff(BufferPos - 1) = CByte(Pixel2 And &HFF)

                        ' Reports progress after each written pixel or run, so the bar moves many
                        ' times per image in this branch.
                        BackgroundWorker1.ReportProgress(Progress)
                    Else
                        BackgroundWorker1.ReportProgress(Progress)
                        Exit Do
                    End If
                Loop
            Catch ex As Exception
                BackgroundWorker1.CancelAsync()
                MsgBox(ex.Message)
                Me.Invoke(Sub() 'this runs on the worker's thread, and the dialog belongs to the UI thread
                              Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                              Me.Close()
                          End Sub)

            End Try
        End If

        'Footer
        ReDim Preserve buff(BufferPos + 3 - 1)
        BufferPos += 3
        buff(BufferPos - 3) = &H45
        buff(BufferPos - 2) = &H4F
        buff(BufferPos - 1) = &H46

        Return buff
    End Function

    ''' <summary>
    ''' Returns width, height and then every pixel as RGB565 words in row order. The array is sized
    ''' once to pixels + 2, so a 2x2 image gives 6 entries.
    ''' </summary>
    Private Function GetUShortFromBitmap(ByVal sBmp As Bitmap) As UInt16()
        Dim buff As UInt16() = New UInt16() {}
        Dim i As UInt32

        ' Width and height are masked to 16 bits, so a side of 65536 or more would not survive in
        ' these two entries.
        ReDim Preserve buff(sBmp.Width * sBmp.Height + 2 - 1)
        buff(0) = (sBmp.Width And &HFFFF)
        buff(1) = (sBmp.Height And &HFFFF)

        ' Starts at 1 and increments before each store, so the first pixel lands at index 2, right
        ' after the two size words.
        i = 1
        For Y As UInt32 = 0 To sBmp.Height - 1
            For X As UInt32 = 0 To sBmp.Width - 1
                i += 1
                buff(i) = ColorFunctions.ARGBTo565ColorV3(sBmp.GetPixel(X, Y).ToArgb())
                Progress += 1
            Next
            ' One progress report per row, carrying the cumulative pixel count across all images.
            BackgroundWorker1.ReportProgress(Progress)
        Next


        Return buff
    End Function
    
    ''' <summary>
    ''' MikroC also fills the header builder, MikroBasic and MikroPaskal fill only the resource
    ''' builder, and SdCard produces no per-image output in Compile.
    ''' </summary>
    Public Enum OutputCode
        MikroC
        MikroBasic
        MikroPaskal
        SdCard
    End Enum

End Class
