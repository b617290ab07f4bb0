''' <summary>
''' A dialog that flattens the partly transparent pixels of a bitmap onto a chosen RGB color and
''' previews the result. The constructor keeps a copy of the input in _Bwp, and RGB24C reads that
''' copy pixel by pixel into a new bitmap, blending semi-transparent pixels through
''' GetTransparencyARGBv4. The red, green and blue sliders update hex labels, and those labels'
''' TextChanged handlers, like the alpha slider's handler, rebuild the preview from GetColor and the
''' alpha threshold. OK replaces _Bwp with the final image, which EditedBitmap exposes.
''' </summary>
Public Class AlphaTools
    Inherits Form

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Rebuilds from the stored copy with the last color and threshold, so EditedBitmap holds
        ' the flattened image and not the preview bitmap.
        _Bwp = RGB24C(cc24, AlphaCorrection.Value And &HFF)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Holds the copy that every RGB24C call reads, until OK swaps in the result.
    ''' </summary>
    Private _Bwp As Bitmap

    Public ReadOnly Property EditedBitmap As Bitmap
        Get
            Return _Bwp
        End Get
    End Property

    ''' <summary>
    ''' Copying the bitmap means the caller's image is never written to by the previews.
    ''' </summary>
    Public Sub New(ByVal EditBitmap As Bitmap)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Bwp = New Bitmap(EditBitmap)
    End Sub

    ''' <summary>
    ''' Starts black to match the preview built on load.
    ''' </summary>
    Private cc24 As Color = Color.Black
    Private Sub AlphaCorrection_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AlphaCorrection.ValueChanged
        cc24 = GetColor()
        Me.PictureBox2.BackColor = cc24
        ' Each RGB24C call allocates a new bitmap, so the old preview is freed before it is
        ' replaced.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose() 'the previous preview
        PictureBox1.Image = RGB24C(cc24, AlphaCorrection.Value And &HFF)
        PictureBox1.Refresh()
    End Sub

    Private Sub BlueValue_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BlueValue.ValueChanged
        lblBlueValue.Text = BlueValue.Value.ToString("X2")
        lblBlueValue.Refresh()
   
    End Sub

    Private Sub RedValue_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RedValue.ValueChanged
        lblRedValue.Text = RedValue.Value.ToString("X2")
        lblRedValue.Refresh()
    End Sub

    Private Sub GreenValue_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GreenValue.ValueChanged
        lblGreenValue.Text = GreenValue.Value.ToString("X2")
        lblGreenValue.Refresh()
    End Sub
    Private Function GetColor() As Color
        ' Masking keeps each channel within 0 to 255, the range Color.FromArgb accepts.
        Return Color.FromArgb(RedValue.Value And &HFF, GreenValue.Value And &HFF, BlueValue.Value And &HFF)
    End Function

    Private Sub AlphaTools_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PictureBox1.Width = _Bwp.Width
        PictureBox1.Height = _Bwp.Height
        ' With threshold 0, every semi-transparent pixel is blended with black.
        PictureBox1.Image = RGB24C(Color.Black, 0)

    End Sub

    Private Sub btBackColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btBackColor.Click
        Dim d As New ColorDialog

        d.AnyColor = True
        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PictureBox1.BackColor = d.Color
        End If
    End Sub

    Private Sub btBackTransparent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btBackTransparent.Click
        PictureBox1.BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' Returns Nothing if no bitmap is loaded. For a pixel of alpha 100, a threshold of 120 clears
    ''' it, while a threshold of 50 blends it with the color.
    ''' </summary>
    Public Function RGB24C(ByVal ColorCorrection As Color, Optional ByVal AlphaCorrection As Byte = 0) As Bitmap
        Dim result As Bitmap = Nothing
        Dim c, cp As Color
        Dim x, y As UShort
        Dim iaCorr As Byte
        If Not _Bwp Is Nothing Then
            result = New Bitmap(_Bwp.Width, _Bwp.Height)
            For y = 0 To _Bwp.Height - 1
                For x = 0 To _Bwp.Width - 1
                    cp = _Bwp.GetPixel(x, y)
                    iaCorr = cp.A
                    ' Opaque pixels are copied, fully clear ones stay clear, those at or under the
                    ' threshold are cleared, and the rest are blended.
                    If iaCorr = 255 Then
                        c = cp
                    ElseIf iaCorr = 0 Then
                        c = Color.FromArgb(0)
                    ElseIf cp.A <= AlphaCorrection Then
                        c = Color.FromArgb(0)
                    Else
                        c = Color.FromArgb(GetTransparencyARGBv4(cp.ToArgb, ColorCorrection.ToArgb))
                    End If
                    result.SetPixel(x, y, c)
                Next
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Weights the pixel by its own alpha and the correction color by the remainder. Example: alpha
    ''' 128 and red 255 over black gives 255*128/256 = 127.5, which rounds to 128 on assignment, so
    ''' the result is opaque &amp;HFF800000.
    ''' </summary>
    Private Function GetTransparencyARGBv4(ByVal ImagePx As Int32, ByVal CorrPx As Int32) As Int32
        Dim Transparency As Int32 = &HFF
        ' The shift is arithmetic on negative values, so the mask is needed to keep only the alpha
        ' byte.
        Dim PxAlpha As Byte = ImagePx >> 24 And &HFF
        ' On little-endian systems, byte 0 is blue, byte 1 green and byte 2 red.
        Dim img_bytes As Byte() = BitConverter.GetBytes(ImagePx)
        Dim corr_bytes As Byte() = BitConverter.GetBytes(CorrPx)

        Dim r As UShort = (CUShort(img_bytes(2)) * PxAlpha) / 256 + (corr_bytes(2) * (255 - PxAlpha)) / 256
        Dim g As UShort = (CUShort(img_bytes(1)) * PxAlpha) / 256 + (corr_bytes(1) * (255 - PxAlpha)) / 256
        Dim b As UShort = (CUShort(img_bytes(0)) * PxAlpha) / 256 + (corr_bytes(0) * (255 - PxAlpha)) / 256
        ' Seeding with &HFF makes each blended pixel fully opaque.
        Transparency = (Transparency << 8) + (r And &HFF)
        Transparency = (Transparency << 8) + (g And &HFF)
        Transparency = (Transparency << 8) + (b And &HFF)
        Return Transparency

    End Function

    ''' <summary>
    ''' Runs only when the hex text actually changes, so a slider update refreshes the preview
    ''' through its label.
    ''' </summary>
    Private Sub lblBlueValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblBlueValue.TextChanged
        cc24 = GetColor()
        Me.PictureBox2.BackColor = cc24
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose() 'the previous preview
        PictureBox1.Image = RGB24C(cc24, AlphaCorrection.Value And &HFF)
        PictureBox1.Refresh()
    End Sub

    Private Sub lblGreenValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblGreenValue.TextChanged
        cc24 = GetColor()
        Me.PictureBox2.BackColor = cc24
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose() 'the previous preview
        PictureBox1.Image = RGB24C(cc24, AlphaCorrection.Value And &HFF)
        PictureBox1.Refresh()
    End Sub

    Private Sub lblRedValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblRedValue.TextChanged
        cc24 = GetColor()
        Me.PictureBox2.BackColor = cc24
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose() 'the previous preview
        PictureBox1.Image = RGB24C(cc24, AlphaCorrection.Value And &HFF)
        PictureBox1.Refresh()
    End Sub
End Class
