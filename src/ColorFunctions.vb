' Converts colors between 32-bit ARGB integers and 16-bit 5-6-5 values, which keep the top 5 bits
' of red, 6 of green and 5 of blue and drop alpha. Argb32ToRgb16Png and ARGBTo565ColorV3 give 0
' only for input 0 and turn any other color that packs to 0 into 1. RGB565To32ARGBV3 returns 0 for
' 0, and every other value comes back fully opaque.
Imports System.Drawing.Imaging

Friend NotInheritable Class ColorFunctions

    Public Shared Function Argb32ToRgb16Png(ByVal Argb As Integer) As UInt16
        Dim returnPart As UInt16 = 0
        Dim returnColor As UInt16 = 0
        If Argb <> 0 Then
            returnPart = (Argb >> 19) And 31
            returnColor += (returnPart << 11)
            returnPart = (Argb >> 10) And 63
            returnColor += (returnPart << 5)
            returnPart = (Argb >> 3) And 31
            returnColor += returnPart

            ' Opaque black, &HFF000000, packs to 0 and so becomes 1; opaque white packs to 65535.
            If returnColor = 0 Then
                returnColor = 1
            End If
        End If
        Return returnColor
    End Function

    Public Shared Function Argb32ToRgb16(ByVal argb As Int32) As UInt16
        ' BitConverter follows machine byte order; on little-endian systems byte 0 is blue, 1 is
        ' green and 2 is red.
        Dim array As Byte() = BitConverter.GetBytes(argb)
        Dim part_result As UInt16 = 0
        Dim RGBresult As UInt16 = 0

        ' Zero is not reserved here: &HFF336699 gives 6<<11 + 25<<5 + 19 = 13107, and opaque black
        ' gives 0.
        part_result = array(2) >> 3
        part_result <<= 11
        RGBresult += part_result

        part_result = array(1) >> 2
        part_result <<= 5
        RGBresult += part_result

        part_result = array(0) >> 3
        RGBresult += part_result

        Return RGBresult
    End Function

    Public Shared Function Rgb16ToArgb32(ByVal rgb16 As UInt16) As Int32

        Dim partresult As UInt16
        Dim returnResult As Int32 = 255

        partresult = (rgb16 >> 11) And 31
        ' Each field is stretched back to 0..255 with rounding: a 5-bit 16 gives 16*255/31 =
        ' 131.6, stored as 132.
        partresult = CType(partresult * 255 / 31, UInt16)
        ' Starting from alpha 255 and shifting in three channels leaves alpha in the top byte, so
        ' opaque results are negative, and 65535 gives -1.
        returnResult = (returnResult << 8) + (partresult And 255)

        partresult = (rgb16 >> 5) And 63
        partresult = CType(partresult * 255 / 63, UInt16)
        returnResult = (returnResult << 8) + (partresult And 255)

        partresult = rgb16 And 31
        partresult = CType(partresult * 255 / 31, UInt16)
        returnResult = (returnResult << 8) + (partresult And 255)

        Return returnResult
    End Function

    Public Shared Function ARGBTo565ColorV3(ByVal Argb As Integer) As UInt16
        Dim returnPart As UInt16 = 0
        Dim returnColor As UInt16 = 0
        If Argb <> 0 Then
            returnPart = (Argb >> 19) And 31
            returnColor += (returnPart << 11)
            returnPart = (Argb >> 10) And 63
            returnColor += (returnPart << 5)
            returnPart = (Argb >> 3) And 31
            returnColor += returnPart

            If returnColor = 0 Then
                returnColor = 1
            End If
        End If
        Return returnColor
    End Function

    Public Shared Function RGB565To32ARGBV3(ByVal rgb16 As UInt16) As Int32

        Dim partresult As UInt16
        Dim returnResult As Int32 = 255

        partresult = (rgb16 >> 11) And 31
        partresult = CType(partresult * 255 / 31, UInt16)
        returnResult = (returnResult << 8) + (partresult And 255)

        partresult = (rgb16 >> 5) And 63
        partresult = CType(partresult * 255 / 63, UInt16)
        returnResult = (returnResult << 8) + (partresult And 255)

        partresult = rgb16 And 31
        partresult = CType(partresult * 255 / 31, UInt16)
        returnResult = (returnResult << 8) + (partresult And 255)

        ' A 1 from the packer comes back as &HFF000008, so opaque black returns as near-black.
        If rgb16 = 0 Then
            returnResult = 0
        End If

        Return returnResult
    End Function

End Class
