''' <summary>
''' A PictureBox that paints a BwI image offset by a fixed margin and lets the user crop or resize
''' it with the mouse, then accept or drop the change. Menu buttons choose a mode. The mouse
''' handlers clamp the pointer to the image area and update one shared mask rectangle. Paint draws
''' the image, an optional transparent-pixel overlay, the border and the mask outline, and accept
''' writes a cropped or rescaled copy back into the BwI. The mode field gates the drag handling and
''' the outline, and accept, cancel and discard all set it back to None. Accepted edits set a flag
''' that callers read through IsChanged.
''' </summary>
Public Class EditTools
    Inherits System.Windows.Forms.PictureBox

#Region "Variables"
    ''' <summary>
    ''' Also used as a Boolean in several If tests: None is 0 and reads as False, so Crop and Resize
    ''' both read as True.
    ''' </summary>
    Public Enum DisplayMode
        None 'we not editing 
        Resize
        Crop

    End Enum

    Private mCurrentMode As DisplayMode
    Private gBorder As Boolean 'if true then we draw a red border around our graph area
    Private gBorderBounds As Rectangle 'defines red border bounds
    ''' <summary>
    ''' Shared by both tools and kept in control coordinates, so it includes the margin. Paint
    ''' outlines it, and btAccept_Click turns it into the crop area or the new size.
    ''' </summary>
    Private gMaskBounds As Rectangle 'definesit current dimensions of an crop indent/resize view
    Private gStartPoint As Point 'mouse down point
    Private gBitmap As BwI 'our   BwI file
    ''' <summary>
    ''' Set once per resize session in btResize_Click. The mask height is always derived from it, so
    ''' the image keeps its aspect ratio.
    ''' </summary>
    Private gResizeConstant As Double 'base for resize, width/height ratio

    ''' <summary>
    ''' Image pixel (0,0) is drawn at control point (50,50), so mouse coordinates are shifted by
    ''' this value before they are used as image coordinates.
    ''' </summary>
    Private Const gBorderMargin As Integer = 50 'our standart margin for drawing bmp inside borders

    'variables for crop tool
    Private gStartCrop As Point 'start crop dimension
    Private gEndCrop As Point '  end crop dimension

    'variables for resize tool
    Private gStartResize As Point 'start point for resize tool
    Private gRgbView As Boolean ' if true then editing tool is disabled and only rgb view is enabled
    Private gMask As Boolean 'if true then we drawink image mask on orginal bitmap image
    Private gFont As Font 'font are used ondrawing useful text information
    ''' <summary>
    ''' Set by an accepted crop, resize or alpha edit, and cleared by AddImage and Clear.
    ''' </summary>
    Private isEdited As Boolean 'if true then bmp is edited and we prompt the  using on untaved changes on exit
    Private ttColor As Color 'defines ourt ttcolor
#End Region

    ''' <summary>
    ''' Also ends any crop or resize session, because the editing handlers ignore input while this
    ''' is True. Refresh repaints at once, where Invalidate would only queue a repaint.
    ''' </summary>
    Public WriteOnly Property RgbView() As Boolean
        Set(ByVal value As Boolean)
            gRgbView = value
            mCurrentMode = DisplayMode.None
            Me.Refresh()
        End Set
    End Property
    ReadOnly Property IsChanged() As Boolean
        Get
            Return isEdited
        End Get
    End Property
    ReadOnly Property GraphicMargin() As Integer
        Get
            Return gBorderMargin
        End Get
    End Property
    Property GraphicBorder() As Boolean
        Get
            Return gBorder
        End Get
        Set(ByVal value As Boolean)
            gBorder = value
            Me.Invalidate()
        End Set
    End Property
    ReadOnly Property GetBwi() As BwI
        Get
            Return gBitmap
        End Get

    End Property
    ''' <summary>
    ''' Turns the transparent-pixel overlay in Paint on or off and repaints at once.
    ''' </summary>
    WriteOnly Property Mask() As Boolean
        Set(ByVal value As Boolean)
            gMask = value
            Me.Refresh()
        End Set
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' The mouse handlers read gBitmap before any image is added, so start as Clear leaves it.
        Clear()
    End Sub

    Public Sub AddImage(ByVal Source As BwI) ' method that adds and shows an image to our paint table
        gBitmap = Source
        isEdited = False
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' gBitmap is left holding a new BwI rather than Nothing, so the handlers can read
    ''' gBitmap.BitMap without first checking gBitmap.
    ''' </summary>
    Public Sub Clear()
        gBitmap = New BwI(Nothing, Nothing, BwI.Extension.bwi, Nothing, Nothing)
        Me.Image = Nothing
        isEdited = False
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Puts two corners given in any order into a rectangle with non-negative size. For sP=(120,80)
    ''' and eP=(60,200) only the X values swap, giving X=60, Y=80, W=60, H=120. Equal coordinates
    ''' give a zero width or height.
    ''' </summary>
    Private Function GetCropMask(ByVal sP As Point, ByVal eP As Point) As Rectangle 'return rectangle what defines our crop mask

        Dim copy As Integer
        If sP.X > eP.X Then
            copy = sP.X
            sP.X = eP.X
            eP.X = copy
        End If

        If sP.Y > eP.Y Then
            copy = sP.Y
            sP.Y = eP.Y
            eP.Y = copy
        End If
        Return New Rectangle(sP, New Size(eP.X - sP.X, eP.Y - sP.Y))

    End Function
    ''' <summary>
    ''' Each pen and brush helper returns a new object, and the caller owns and disposes it, as
    ''' Paint does.
    ''' </summary>
    Private Function MaskPen() As Pen
        Dim _maskPen As Pen = New Pen(Color.FromArgb(255, Color.Blue))
        _maskPen.DashStyle = Drawing2D.DashStyle.Dash
        Return _maskPen
    End Function
    Private Function BorderPen() As Pen
        Dim _maskPen As Pen = New Pen(Color.FromArgb(255, Color.Black))
        _maskPen.DashStyle = Drawing2D.DashStyle.Dot
        Return _maskPen
    End Function
    Private Function EditPen() As Pen
        Dim _editingPen As Pen = New Pen(Color.FromArgb(255, Color.Red))
        _editingPen.DashStyle = Drawing2D.DashStyle.Dash
        Return _editingPen
    End Function
    Private Function EditBrush() As Brush
        Dim _editBrush As SolidBrush = New SolidBrush(Color.FromArgb(255, Color.Red))
        Return _editBrush
    End Function
    Private Function TextBrush() As Brush
        Dim _textBrush As SolidBrush = New SolidBrush(Color.FromArgb(255, Color.Black))
        Return _textBrush
    End Function
    ''' <summary>
    ''' A 6x6 square centred on the point, so (10,10) gives (7,7,6,6).
    ''' </summary>
    Private Function Pointer(ByVal X As Integer, ByVal Y As Integer) As Rectangle
        Return New Rectangle(X - 3, Y - 3, 6, 6)
    End Function
    Private Function Pointer(ByVal StartPosition As Point) As Rectangle
        Return New Rectangle(StartPosition.X - 3, StartPosition.Y - 3, 6, 6)
    End Function
    Private Sub BwEditTable_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' All clicks are ignored when there is no bitmap or when the RGB view is on.
        If gBitmap.BitMap IsNot Nothing And gRgbView = False Then
            If e.Button = Windows.Forms.MouseButtons.Right And mCurrentMode = DisplayMode.None Then
                ' The -1 makes the test match the drawn pixels. A 200 px wide image covers control
                ' x from 50 to 249.
                If e.X >= gBorderMargin And e.X <= gBitmap.BitMap.Width + gBorderMargin - 1 And e.Y >= gBorderMargin And e.Y <= gBitmap.BitMap.Height + gBorderMargin - 1 Then
                    ContextMenuStrip1.DefaultDropDownDirection = ToolStripDropDownDirection.Default
                    ContextMenuStrip1.Show(Me, New Point(e.X, e.Y))
                End If
            ElseIf (e.Button = Windows.Forms.MouseButtons.Left) And mCurrentMode Then
                ' A left press in a tool mode starts a drag. The And with mCurrentMode works
                ' because only None is 0.
                Select Case mCurrentMode
                    Case DisplayMode.Crop
                        ' Clamps the crop start to the image. The right and bottom limits are
                        ' width+margin and height+margin, so a crop can reach the last pixel
                        ' column and row.
                        If e.X > gBitmap.BitMap.Width + gBorderMargin Then
                            gStartCrop.X = gBitmap.BitMap.Width + gBorderMargin
                        ElseIf e.X < gBorderMargin Then
                            gStartCrop.X = gBorderMargin
                        Else
                            gStartCrop.X = e.X
                        End If

                        If e.Y > gBitmap.BitMap.Height + gBorderMargin Then
                            gStartCrop.Y = gBitmap.BitMap.Height + gBorderMargin
                        ElseIf e.Y < gBorderMargin Then
                            gStartCrop.Y = gBorderMargin
                        Else
                            gStartCrop.Y = e.Y
                        End If

                        ' The end corner is not clamped here and gMaskBounds is not rebuilt. Until
                        ' the first move, the outline keeps its previous rectangle.
                        gEndCrop = e.Location

                    Case DisplayMode.Resize
                        If e.X > gBitmap.BitMap.Width + gBorderMargin Then
                            gMaskBounds.Width = gBitmap.BitMap.Width
                        ElseIf e.X <= gBorderMargin Then
                            gMaskBounds.Width = gBitmap.BitMap.Width
                        Else
                            gMaskBounds.Width = e.X - gBorderMargin
                        End If
                        ' Height follows width through the saved ratio, and the Double result is
                        ' rounded when stored in the Integer field. For a 400x300 image the ratio
                        ' is 1.333, and a pointer at x=250 gives W=200, H=150.
                        gMaskBounds.Height = gMaskBounds.Width / gResizeConstant
                End Select
            End If
        End If
    End Sub
    Private Sub BwEditTable_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        ' Refresh paints before the mask is updated below, so the outline drawn during a drag is
        ' one move behind the pointer.
        If (e.Button = Windows.Forms.MouseButtons.Left) And mCurrentMode Then
            Me.Refresh() 'update form
            Select Case mCurrentMode
                Case DisplayMode.Crop
                    If e.X < gBorderMargin Then
                        gEndCrop.X = gBorderMargin
                    ElseIf e.X > gBitmap.BitMap.Width + gBorderMargin Then
                        gEndCrop.X = gBitmap.BitMap.Width + gBorderMargin
                    Else
                        gEndCrop.X = e.X
                    End If

                    If e.Y < gBorderMargin Then
                        gEndCrop.Y = gBorderMargin
                    ElseIf e.Y > gBitmap.BitMap.Height + gBorderMargin Then
                        gEndCrop.Y = gBitmap.BitMap.Height + gBorderMargin
                    Else
                        gEndCrop.Y = e.Y
                    End If

                    ' Rebuilt from both clamped corners on each move, so the crop rectangle lies
                    ' inside the drawn image.
                    gMaskBounds = GetCropMask(gStartCrop, gEndCrop)

                Case DisplayMode.Resize
                    If e.X > gBitmap.BitMap.Width + gBorderMargin Then
                        gMaskBounds.Width = gBitmap.BitMap.Width
                    ElseIf e.X <= gBorderMargin Then
                        ' A pointer at or left of the image's left edge gives the full width, as in
                        ' MouseDown, never a width of 0.
                        gMaskBounds.Width = gBitmap.BitMap.Width
                    Else
                        gMaskBounds.Width = e.X - gBorderMargin
                    End If
                    gMaskBounds.Height = gMaskBounds.Width / gResizeConstant
            End Select
            ' Shows the mask size in pixels. btAccept_Click produces an image of this size.
            ToolTip1.Show("W=" & gMaskBounds.Width.ToString & " H=" & gMaskBounds.Height, Me, e.X + 10, e.Y - 20, 100)
        Else 'if mouse button not down then show tooltips
            ' With no button held, only the crop tool shows a tooltip: the pointer as an image
            ' coordinate. Control point (70,95) shows X=20 Y=45.
            If e.Button = Windows.Forms.MouseButtons.None And gBitmap.BitMap IsNot Nothing Then
                If e.X >= gBorderMargin And e.X <= gBitmap.BitMap.Width + gBorderMargin - 1 And e.Y >= gBorderMargin And e.Y <= gBitmap.BitMap.Height + gBorderMargin - 1 Then
                    Me.Refresh()
                    Select Case mCurrentMode
                        Case DisplayMode.Crop
                            ToolTip1.Show("X=" & e.X - gBorderMargin & " Y=" & e.Y - gBorderMargin, Me, e.X + 10, e.Y - 20, 100)
                    End Select
                End If
            End If
        End If
    End Sub
    Private Sub BwEditTable_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Releasing the left button in a tool mode opens the second menu at the pointer. Its
        ' accept, cancel and discard items end the session.
        If (e.Button = Windows.Forms.MouseButtons.Left) And mCurrentMode Then
            Me.Invalidate()
            ContextMenuStrip2.DefaultDropDownDirection = ToolStripDropDownDirection.Default
            ContextMenuStrip2.Show(Me, New Point(e.X, e.Y))
        End If

    End Sub
    Private Sub BwEditTable_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        gBorderBounds.X = gBorderMargin
        gBorderBounds.Y = gBorderMargin
        ' This removes gBorderMargin on both sides. A 400 px wide control gives a 300 px border
        ' that starts at x=50.
        gBorderBounds.Width = Me.Width - 2 * gBorderMargin
        gBorderBounds.Height = Me.Height - 2 * gBorderMargin
        Me.Refresh()
    End Sub

    Private Sub BwEditTable_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If gBitmap.BitMap IsNot Nothing Then
            Dim shown As Bitmap = gBitmap.BitMap
            If gRgbView Then shown = gBitmap.RgbBitMap 'the image as the display will show it
            e.Graphics.DrawImage(shown, gBorderMargin, gBorderMargin, shown.Width, shown.Height)
            If gRgbView Then shown.Dispose()

            If gMask Then 'the pixels that the export leaves transparent, in one solid colour
                Dim _maskBrush As Brush = EditBrush()
                ' Scans every pixel with GetPixel and paints those whose ARGB value is 0 as single
                ' red pixels, so each repaint costs time in proportion to the image area.
                For y As Integer = 0 To gBitmap.BitMap.Height - 1
                    For x As Integer = 0 To gBitmap.BitMap.Width - 1
                        If gBitmap.BitMap.GetPixel(x, y).ToArgb = 0 Then e.Graphics.FillRectangle(_maskBrush, x + gBorderMargin, y + gBorderMargin, 1, 1)
                    Next
                Next
                _maskBrush.Dispose()
            End If
        End If

        If gBorder Then
            Dim _borderPen As Pen = BorderPen()
            e.Graphics.DrawRectangle(_borderPen, gBorderBounds)
            _borderPen.Dispose()
        End If

        ' The outline is drawn only while Crop or Resize is active.
        If mCurrentMode Then 'crop or resize outline
            Dim _maskPen As Pen = MaskPen()
            e.Graphics.DrawRectangle(_maskPen, gMaskBounds)
            _maskPen.Dispose()
        End If
    End Sub

    Private Sub btResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResize.Click
        mCurrentMode = DisplayMode.Resize
        ' Width divided by height as a Double, so a 400x300 image gives 1.333.
        gResizeConstant = gBitmap.BitMap.Width / gBitmap.BitMap.Height
        ' Both tools start from a mask that covers the whole image at its drawn position.
        gMaskBounds = New Rectangle(gBorderMargin, gBorderMargin, gBitmap.BitMap.Width, gBitmap.BitMap.Height)
        Me.Refresh()
    End Sub
    Private Sub btCrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCrop.Click
        mCurrentMode = DisplayMode.Crop
        gMaskBounds = New Rectangle(gBorderMargin, gBorderMargin, gBitmap.BitMap.Width, gBitmap.BitMap.Height)
        Me.Refresh()
    End Sub

    Private Sub btAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAccept.Click
        ContextMenuStrip2.Close()

        Select Case mCurrentMode
            Case DisplayMode.Crop
                Dim copy As Bitmap
                ' Removes the margin to get image coordinates, so a mask at (70,60,100,40) crops
                ' the source area (20,10,100,40). Clone keeps the source pixel format.
                Dim cropBounds As Rectangle = New Rectangle(gMaskBounds.X - gBorderMargin, gMaskBounds.Y - gBorderMargin, gMaskBounds.Width, gMaskBounds.Height)
                copy = gBitmap.BitMap.Clone(cropBounds, gBitmap.BitMap.PixelFormat) 'using x,y we offset sourcee bmp and new target bitmap
                isEdited = True
                gBitmap.BitMap = copy

            Case DisplayMode.Resize
                ' Redraws the whole image, scaled into the mask size with bicubic filtering. The
                ' mask X and Y are not used.
                Dim resized As Bitmap = New Bitmap(gMaskBounds.Width, gMaskBounds.Height)
                Dim g As Graphics = Graphics.FromImage(resized)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(gBitmap.BitMap, 0, 0, gMaskBounds.Width, gMaskBounds.Height)
                g.Dispose()
                isEdited = True
                gBitmap.BitMap = resized
        End Select
        ' Every outcome, including a mode of None, ends the session.
        mCurrentMode = DisplayMode.None
        Me.Refresh()
    End Sub
    Private Sub btAlpha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlpha.Click
        ' On OK the dialog's EditedBitmap replaces the image and marks it edited. Any other result
        ' keeps the current image.
        Dim _alphaDialog As AlphaTools = New AlphaTools(gBitmap.BitMap)
        If _alphaDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            gBitmap.BitMap = _alphaDialog.EditedBitmap
            isEdited = True
        End If
        _alphaDialog.Close()
        _alphaDialog.Dispose()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Cancel and discard both end the session and leave the image as it is, because only accept
    ''' writes to the bitmap.
    ''' </summary>
    Private Sub btCancelMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelMode.Click
        ContextMenuStrip2.Close()
        mCurrentMode = DisplayMode.None
        Me.Refresh()
    End Sub
    Private Sub btDiscard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDiscard.Click
        ContextMenuStrip2.Close()
        mCurrentMode = DisplayMode.None
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Works as a radio group with btBwiFormat and btJpgFormat, and sets the BwI's output format.
    ''' </summary>
    Private Sub btBmpFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBmpFormat.Click
        btJpgFormat.Checked = False
        btBwiFormat.Checked = False
        btBmpFormat.Checked = True
        gBitmap.Output = BwI.Extension.bmp
        ContextMenuStrip1.AutoClose = True

    End Sub

    Private Sub btBwiFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBwiFormat.Click
        btBmpFormat.Checked = False
        btJpgFormat.Checked = False
        btBwiFormat.Checked = True
        gBitmap.Output = BwI.Extension.bwi
        ContextMenuStrip1.AutoClose = True
    End Sub

    ''' <summary>
    ''' Matches the check marks to the current output format when the submenu opens. For any other
    ''' format the marks stay as they were.
    ''' </summary>
    Private Sub btOutput_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOutput.DropDownOpening
        Select Case gBitmap.Output
            Case BwI.Extension.bmp
                btBmpFormat.Checked = True
                btBwiFormat.Checked = False
                btJpgFormat.Checked = False
            Case BwI.Extension.bwi
                btBmpFormat.Checked = False
                btBwiFormat.Checked = True
                btJpgFormat.Checked = False
        End Select
    End Sub
End Class
