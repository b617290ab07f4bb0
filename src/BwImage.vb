' Shows one image as a thumbnail control while holding a BwI with the same picture fitted to a
' separate target size. The file constructor and Reload make two scaled copies through
' GetThumbnailBitmap: one fitted to the control for BackgroundImage, and one fitted to TFT_Width
' by TFT_Height for the BwI. Buttons and clicks only raise Selected, Removed and Reloaded with the
' control as sender. The handler decides what follows, and it must call Reload with the target
' size itself.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ImageLayout
Imports System.Text.RegularExpressions

Public Class BwImage

    ''' <summary>
    ''' Paths are split on backslashes and on forward slashes.
    ''' </summary>
    Dim delimiters As Char() = {"\"c, "/"c}
    Dim mBwi As BwI
    Public Event Selected(sender As Object)
    Public Event Removed(sender As Object)
    Public Event Reloaded(sender As Object)

    Public Sub New(ByVal FullPath As String, ByVal TFT_Width As Integer, ByVal TFT_Height As Integer)
        InitializeComponent()
        Dim filename As String = SplitNameFromPath(FullPath)
        ' Drops the extension, whatever its length. For example, "logo.png" gives "logo" and
        ' "photo.tiff" gives "photo".
        Me.Name = IO.Path.GetFileNameWithoutExtension(filename)
        ' An unreadable file throws here, after Name is set but before any image is stored.
        Dim tempBitMap As Bitmap = New Bitmap(FullPath)
        Me.BackgroundImage = GetThumbnailBitmap(tempBitMap, Me.Width, Me.Height)
        Dim NewBitMap As Bitmap = GetThumbnailBitmap(tempBitMap, TFT_Width, TFT_Height)
        tempBitMap.Dispose() 'frees the source file
        mBwi = New BwI(NewBitMap, Me.Name, BwI.Extension.bwi, FullPath, filename)
        NewBitMap.Dispose() 'the BwI keeps its own copy
    End Sub

    Public Sub New(ByVal NewBwI As BwI)
        InitializeComponent()
        ' The BwI is stored as given, not copied, and its BitMap must not be Nothing because the
        ' thumbnail reads its size.
        mBwi = NewBwI
        Me.Name = mBwi.Name 'as the other constructor names it, so Remove matches it by name
        Me.BackgroundImage = GetThumbnailBitmap(mBwi.BitMap, Me.Width, Me.Height)
    End Sub

    Public Sub Reload(ByVal TFT_Width As Integer, ByVal TFT_Height As Integer)
        ' Rereads the original file, so edits saved there, for example through the Edit button,
        ' appear only after this runs.
        Dim tempBitMap As Bitmap = New Bitmap(mBwi.StructureData.sSourcePath)
        ' The old thumbnail is disposed before it is replaced; the previous BwI is just dropped,
        ' and anyone still holding it keeps the old picture.
        Me.BackgroundImage.Dispose()
        Me.BackgroundImage = GetThumbnailBitmap(tempBitMap, Me.Width, Me.Height)
        Dim NewBitMap As Bitmap = GetThumbnailBitmap(tempBitMap, TFT_Width, TFT_Height)
        tempBitMap.Dispose()
        ' Name, output kind, source path and source name carry over, so only the bitmap changes.
        Dim mNew As New BwI(NewBitMap, mBwi.Name, mBwi.Output, mBwi.SourcePath, mBwi.SourceName)
        NewBitMap.Dispose()
        mBwi = mNew
    End Sub

    Public Property Bwi As BwI
        Get
            Return mBwi
        End Get
        Set(ByVal value As BwI)
            mBwi = value
        End Set
    End Property

    Public ReadOnly Property GetOriginalPath As String
        Get
            Return mBwi.SourcePath
        End Get
    End Property

    Public ReadOnly Property GetOriginalName As String
        Get
            Return mBwi.SourceName
        End Get
    End Property

    ''' <summary>
    ''' Shrinks the image to fit inside Width by Height, keeping its aspect ratio, and never
    ''' enlarges it.
    ''' </summary>
    Private Function GetThumbnailBitmap(ByVal SourceBitmap As Bitmap, ByVal Width As Integer, ByVal Height As Integer) As Bitmap
        Dim ScaleW As Double = Width / SourceBitmap.Width
        Dim ScaleH As Double = Height / SourceBitmap.Height
        Dim ScaleFit As Double
        Dim newHeight, newWidth As Integer
        Dim returnmap As Bitmap
        Dim DrawObject As Graphics
        If SourceBitmap.Width > Width Or SourceBitmap.Height > Height Then
            ' The smaller ratio fits both sides: 800 by 400 into 320 by 240 gives 0.4 and 0.6, so
            ' 0.4 is used, for a 320 by 160 result.
            If ScaleW < ScaleH Then
                ScaleFit = ScaleW
            Else
                ScaleFit = ScaleH
            End If
        Else
            ' An image already inside the box, such as 100 by 50 into 320 by 240, keeps its size.
            ScaleFit = 1
        End If
        ' Assigning a Double to an Integer rounds to the nearest whole number rather than cutting
        ' off the fraction.
        newWidth = SourceBitmap.Width * ScaleFit
        newHeight = SourceBitmap.Height * ScaleFit
        returnmap = New Bitmap(newWidth, newHeight)
        DrawObject = Graphics.FromImage(returnmap)
        DrawObject.InterpolationMode = InterpolationMode.HighQualityBicubic
        DrawObject.DrawImage(SourceBitmap, 0, 0, newWidth, newHeight)
        DrawObject.Dispose()

        Return returnmap

    End Function

    ''' <summary>
    ''' Returns the text after the last backslash or slash, or "" for an empty path.
    ''' </summary>
    Private Function SplitNameFromPath(ByVal FullPath As String) As String
        Dim StringSplit As String() = Nothing
        Dim Title As String = ""
        If FullPath IsNot "" Then
            StringSplit = FullPath.Split(delimiters)
            Title = StringSplit(StringSplit.Length - 1)
        End If
        Return Title
    End Function

    Private Function GenerateLegalTitle() As String
        Try
            ' Anything other than word characters, dot, at sign and hyphen becomes an underscore:
            ' "my logo#1" gives "my_logo_1_bwi".
            Return Regex.Replace(Me.Name, "[^\w\.@-]", "_") + "_bwi"
        Catch ex As TimeoutException
            Return "notitle_bwi"
        End Try
    End Function

    Private Sub btSelect_Click(sender As System.Object, e As System.EventArgs) Handles btSelect.Click
        RaiseEvent Selected(Me)
    End Sub

    Private Sub btRemove_Click(sender As System.Object, e As System.EventArgs) Handles btRemove.Click
        RaiseEvent Removed(Me)
    End Sub

    Private Sub btReload_Click(sender As System.Object, e As System.EventArgs) Handles btReload.Click
        RaiseEvent Reloaded(Me)
    End Sub

    Private Sub btEdit_Click(sender As System.Object, e As System.EventArgs) Handles btEdit.Click
        ' The path is wrapped in quotes so that a path with spaces reaches Paint as a single
        ' argument.
        System.Diagnostics.Process.Start("mspaint.exe", """" & mBwi.SourcePath & """")
    End Sub

    Private Sub BwImage_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' A right click opens the context menu at the cursor; a left click acts like the select
        ' button.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.DefaultDropDownDirection = Windows.Forms.ToolStripDropDownDirection.Default
            ContextMenuStrip1.Show(Me, New Point(e.X, e.Y))
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            RaiseEvent Selected(Me)
        End If
    End Sub

    Private Sub BwImage_MouseHover(sender As Object, e As System.EventArgs) Handles Me.MouseHover
        ToolTip1.Show(mBwi.SourceName, Me, 2000)
    End Sub
End Class
