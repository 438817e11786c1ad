' Stand-in for the FreeImage .NET wrapper (namespace FreeImageAPI), which no package registry here
' serves. It holds only what 017 InteropBitmapRender calls to save an 8-bit palette PNG, and hands
' the work to the native FreeImage library (Debian package libfreeimage3, libfreeimage.so.3).

''' <summary>Handle of a native FreeImage bitmap.</summary>
Public Structure FIBITMAP
    Public Data As IntPtr
    Public ReadOnly Property IsNull As Boolean
        Get
            Return Data = IntPtr.Zero
        End Get
    End Property
End Structure

''' <summary>One palette entry, laid out as FreeImage stores it.</summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure RGBQUAD
    Public rgbBlue As Byte
    Public rgbGreen As Byte
    Public rgbRed As Byte
    Public rgbReserved As Byte
End Structure

Public Enum FREE_IMAGE_FORMAT
    FIF_UNKNOWN = -1
    FIF_BMP = 0
    FIF_PNG = 13
    FIF_TIFF = 18
End Enum

Public Enum FREE_IMAGE_COLOR_DEPTH
    FICD_08_BPP = 8
End Enum

Public Enum FREE_IMAGE_QUANTIZE
    FIQ_WUQUANT = 0
    FIQ_NNQUANT = 1
End Enum

''' <summary>The palette of a bitmap: reading and writing an entry go straight to the image.</summary>
Public Class Palette
    Private ReadOnly m_data As IntPtr
    Private ReadOnly m_count As Integer

    Public Sub New(ByVal dib As FIBITMAP)
        m_data = FreeImage.FreeImage_GetPalette(dib)
        m_count = If(m_data = IntPtr.Zero, 0, FreeImage.FreeImage_GetColorsUsed(dib))
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return m_count
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As RGBQUAD
        Get
            If index < 0 OrElse index >= m_count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Return Marshal.PtrToStructure(Of RGBQUAD)(m_data + index * 4)
        End Get
        Set(ByVal value As RGBQUAD)
            If index < 0 OrElse index >= m_count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Marshal.StructureToPtr(value, m_data + index * 4, False)
        End Set
    End Property
End Class

Public NotInheritable Class FreeImage
    Private Const FreeImageLibrary As String = "libfreeimage.so.3"

    Private Sub New()
    End Sub

    <DllImport(FreeImageLibrary)> Private Shared Function FreeImage_Allocate(ByVal width As Integer, ByVal height As Integer, ByVal bpp As Integer, ByVal redMask As UInteger, ByVal greenMask As UInteger, ByVal blueMask As UInteger) As FIBITMAP
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Function FreeImage_GetScanLine(ByVal dib As FIBITMAP, ByVal scanline As Integer) As IntPtr
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Function FreeImage_GetBPP(ByVal dib As FIBITMAP) As Integer
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Function FreeImage_ConvertTo24Bits(ByVal dib As FIBITMAP) As FIBITMAP
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Function FreeImage_ColorQuantize(ByVal dib As FIBITMAP, ByVal quantize As FREE_IMAGE_QUANTIZE) As FIBITMAP
    End Function
    <DllImport(FreeImageLibrary)> Friend Shared Function FreeImage_GetPalette(ByVal dib As FIBITMAP) As IntPtr
    End Function
    <DllImport(FreeImageLibrary)> Friend Shared Function FreeImage_GetColorsUsed(ByVal dib As FIBITMAP) As Integer
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Function FreeImage_GetTransparencyTable(ByVal dib As FIBITMAP) As IntPtr
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Function FreeImage_GetTransparencyCount(ByVal dib As FIBITMAP) As Integer
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Sub FreeImage_SetTransparencyTable(ByVal dib As FIBITMAP, ByVal table As Byte(), ByVal count As Integer)
    End Sub
    <DllImport(FreeImageLibrary)> Private Shared Sub FreeImage_SetTransparentIndex(ByVal dib As FIBITMAP, ByVal index As Integer)
    End Sub
    <DllImport(FreeImageLibrary, CharSet:=CharSet.Ansi, BestFitMapping:=False)> Private Shared Function FreeImage_Save(ByVal fif As FREE_IMAGE_FORMAT, ByVal dib As FIBITMAP, ByVal filename As String, ByVal flags As Integer) As Boolean
    End Function
    <DllImport(FreeImageLibrary)> Private Shared Sub FreeImage_Unload(ByVal dib As FIBITMAP)
    End Sub

    ''' <summary>A 32-bit FreeImage copy of a bitmap, alpha kept (FreeImage rows run bottom-up).</summary>
    Public Shared Function CreateFromBitmap(ByVal bitmap As Bitmap) As FIBITMAP
        ' This stub always allocates 32 bits and copies the pixels as Format32bppArgb, while the
        ' FreeImage wrapper's CreateFromBitmap keeps the bitmap's own pixel format.
        Dim dib As FIBITMAP = FreeImage_Allocate(bitmap.Width, bitmap.Height, 32, &HFF0000UI, &HFF00UI, &HFFUI)
        If dib.IsNull Then Return dib
        Dim data As BitmapData = bitmap.LockBits(New Rectangle(0, 0, bitmap.Width, bitmap.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim row(bitmap.Width * 4 - 1) As Byte
        For y As Integer = 0 To bitmap.Height - 1
            Marshal.Copy(data.Scan0 + y * data.Stride, row, 0, row.Length)
            Marshal.Copy(row, 0, FreeImage_GetScanLine(dib, bitmap.Height - 1 - y), row.Length)
        Next
        bitmap.UnlockBits(data)
        Return dib
    End Function

    ''' <summary>Quantises to an 8-bit palette image (through 24 bits); the source is unloaded when asked.</summary>
    Public Shared Function ConvertColorDepth(ByVal dib As FIBITMAP, ByVal colorDepth As FREE_IMAGE_COLOR_DEPTH, ByVal quantizationMethod As FREE_IMAGE_QUANTIZE, ByVal unloadSource As Boolean) As FIBITMAP
        ' colorDepth is never read: this stub always quantises to an 8-bit palette, where the
        ' wrapper converts to whichever depth is asked.
        Dim result As FIBITMAP
        If FreeImage_GetBPP(dib) = 24 Then
            result = FreeImage_ColorQuantize(dib, quantizationMethod)
        Else
            Dim rgb As FIBITMAP = FreeImage_ConvertTo24Bits(dib)
            result = FreeImage_ColorQuantize(rgb, quantizationMethod)
            FreeImage_Unload(rgb)
        End If
        If unloadSource AndAlso Not result.IsNull Then FreeImage_Unload(dib)
        Return result
    End Function

    Public Shared Function GetPaletteEx(ByVal dib As FIBITMAP) As Palette
        Return New Palette(dib)
    End Function

    Public Shared Sub SetTransparentIndex(ByVal dib As FIBITMAP, ByVal index As Integer)
        FreeImage_SetTransparentIndex(dib, index)
    End Sub

    ''' <summary>A copy of the transparency table: one alpha per palette entry, empty when there is none.</summary>
    Public Shared Function GetTransparencyTableEx(ByVal dib As FIBITMAP) As Byte()
        Dim table(FreeImage_GetTransparencyCount(dib) - 1) As Byte
        If table.Length > 0 Then Marshal.Copy(FreeImage_GetTransparencyTable(dib), table, 0, table.Length)
        Return table
    End Function

    Public Shared Sub SetTransparencyTable(ByVal dib As FIBITMAP, ByVal table As Byte())
        FreeImage_SetTransparencyTable(dib, table, table.Length)
    End Sub

    Public Shared Function SaveEx(ByVal dib As FIBITMAP, ByVal filename As String, ByVal format As FREE_IMAGE_FORMAT) As Boolean
        ' The format goes to FreeImage_Save exactly as given, so FIF_UNKNOWN fails here, while the
        ' wrapper's SaveEx works FIF_UNKNOWN out from the filename's extension.
        Return FreeImage_Save(format, dib, filename, 0)
    End Function

    Public Shared Sub Unload(ByVal dib As FIBITMAP)
        If Not dib.IsNull Then FreeImage_Unload(dib)
    End Sub
End Class
