' Wraps one image together with its name, output kind and source path and name, all kept in one
' serializable structure that StructureData hands out and the second constructor takes back. The
' first constructor copies the given bitmap into a 32-bit premultiplied-alpha bitmap. The BitMap
' setter and the structure constructor keep the reference they are given. RgbBitMap builds a fresh
' copy on every read, passing each pixel through ARGB32_To_RGB24, so each output pixel is either
' fully opaque or Color.Transparent.
Imports System.Drawing.Imaging
Imports System.ComponentModel

Public Class BwI
    Inherits Component

#Region "声明"
    Private mData As Data
    '类型定义
    Public Enum Extension
        bwi
        bmp
        jpg
    End Enum

    <SerializableAttribute()>
    Public Structure Data
        Dim sBitMap As Bitmap
        Dim sSourcePath As String
        Dim sSourceName As String
        Dim sExtension As BwI.Extension
        Dim sName As String
    End Structure
#End Region

    Public Sub New(Optional ByVal BitMap As Bitmap = Nothing, Optional ByVal Name As String = Nothing, Optional ByVal Extension As BwI.Extension = BwI.Extension.bwi, Optional ByVal OriginalPath As String = Nothing, Optional ByVal OriginalName As String = Nothing)
        If BitMap IsNot Nothing Then
            ' Converting to Format32bppPArgb fixes the pixel format of the stored image, whatever
            ' format the source bitmap had.
            mData.sBitMap = BitMap.Clone(New Rectangle(0, 0, BitMap.Width, BitMap.Height), Imaging.PixelFormat.Format32bppPArgb)
        Else
            mData.sBitMap = Nothing
        End If
        mData.sName = Name
        mData.sExtension = Extension
        mData.sSourcePath = OriginalPath
        mData.sSourceName = OriginalName
    End Sub

    Public Sub New(ByVal StructureData As Data)
        ' Structure assignment copies the fields, but the Bitmap inside is a reference, so this
        ' object and the caller share the same image.
        mData = StructureData
    End Sub

    Public Property BitMap As Bitmap
        Get
            Return mData.sBitMap
        End Get
        Set(ByVal value As Bitmap)
            mData.sBitMap = value
        End Set
    End Property

    Public ReadOnly Property RgbBitMap As Bitmap
        Get
            Return GetRGB()
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return mData.sName
        End Get
    End Property

    Public Property Output As Extension
        Get
            Return mData.sExtension
        End Get
        Set(ByVal value As Extension)
            mData.sExtension = value
        End Set
    End Property

    Public ReadOnly Property SourcePath As String
        Get
            Return mData.sSourcePath
        End Get
    End Property

    Public ReadOnly Property SourceName As String
        Get
            Return mData.sSourceName
        End Get
    End Property


    Public ReadOnly Property Length As UInt32
        Get
            If mData.sBitMap IsNot Nothing Then
                ' Pixel count, for example 320 by 240 gives 76800; zero when no bitmap is set.
                Return mData.sBitMap.Width * mData.sBitMap.Height
            Else
                Return 0
            End If
        End Get
    End Property


    Public ReadOnly Property StructureData As Data
        Get
            ' Data is a structure, so callers get a copy: changing its fields does not change this
            ' object, though the bitmap is still shared.
            Return mData
        End Get
    End Property

    ''' <summary>
    ''' Needs a bitmap to be set, and works one pixel at a time, so its cost grows with Length and
    ''' is paid again on every RgbBitMap read.
    ''' </summary>
    Private Function GetRGB() As Bitmap
        Dim returnmap As New Bitmap(mData.sBitMap.Width, mData.sBitMap.Height)
        Dim mColor, NewColor As Color
        Dim x, y As UInt16

        For y = 0 To mData.sBitMap.Height - 1
            For x = 0 To mData.sBitMap.Width - 1
                mColor = mData.sBitMap.GetPixel(x, y)
                NewColor = ARGB32_To_RGB24(mColor)
                returnmap.SetPixel(x, y, NewColor)
            Next
        Next
        Return returnmap
    End Function

    Private Function ARGB32_To_RGB24(ByVal Argb As Color) As Color
        Select Case Argb.A
            Case 255
                If Argb.ToArgb <> Color.FromArgb(255, 0, 0, 0).ToArgb Then
                    Return Argb
                Else
                    ' Opaque pure black is nudged to blue 1, so no opaque pixel comes out with
                    ' all-zero RGB.
                    Return Color.FromArgb(255, 0, 0, 1)
                End If
            Case 0
                Return Color.Transparent
            Case Else
                ' Partial alpha is dropped, not blended: FromArgb with three values gives alpha
                ' 255, so a half-transparent red becomes opaque red.
                Return Color.FromArgb(Argb.R, Argb.G, Argb.B)
        End Select
    End Function

End Class
