''' <summary>
''' Wraps one image held by the native FreeImage library and renders it into a .NET Bitmap. fromFile
''' detects the format from the file name and loads the file. fromBitmap encodes a Bitmap in memory,
''' copies the bytes to unmanaged memory and decodes them through a FreeImage memory stream.
''' toBitmap then copies the decoded pixels onto a new Bitmap through a GDI device context.
''' Instances are meant to come from these two factories, because a plain New leaves the image
''' handle zero, and Dispose must run to release the native image and any stream and buffer.
''' </summary>
Public Class freeImage
    Implements IDisposable

    ''' <summary>
    ''' Bitmap handles are passed as IntPtr, so these declarations match FreeImage.dll in a 32-bit
    ''' and a 64-bit process.
    ''' </summary>
    Private Declare Function FreeImage_Load Lib "FreeImage.dll" (ByVal format As FIF, _
                                                                 ByVal filename As String, _
                                                                 ByVal flags As Integer) As IntPtr

    Public Declare Sub FreeImage_Unload Lib "FreeImage.dll" (ByVal dib As IntPtr)

    Private Declare Function FreeImage_LoadFromMemory Lib "FreeImage.dll" (ByVal format As FIF, _
                                                                           ByVal stream As IntPtr, _
                                                                           ByVal flags As Integer) As IntPtr

    Private Declare Function FreeImage_OpenMemory Lib "FreeImage.dll" (ByVal data As IntPtr, _
                                                                      ByVal size As Integer) As IntPtr

    Private Declare Sub FreeImage_CloseMemory Lib "FreeImage.dll" (ByVal stream As IntPtr)

    Private Declare Function FreeImage_GetWidth Lib "FreeImage.dll" (ByVal dib As IntPtr) As UInteger

    Private Declare Function FreeImage_GetHeight Lib "FreeImage.dll" (ByVal dib As IntPtr) As UInteger

    Private Declare Function FreeImage_GetBits Lib "FreeImage.dll" (ByVal dib As IntPtr) As IntPtr

    Private Declare Function FreeImage_GetInfo Lib "FreeImage.dll" (ByVal dib As IntPtr) As IntPtr

    Private Declare Function FreeImage_GetFIFFromFilename Lib "FreeImage.dll" (ByVal filename As String) As FIF

    ''' <summary>
    ''' GDI copies device-independent bitmap rows into a device context; here the pixels come from
    ''' FreeImage_GetBits and their layout from the header that FreeImage_GetInfo points to.
    ''' </summary>
    Private Declare Function SetDIBitsToDevice Lib "gdi32.dll" (ByVal hdc As IntPtr, _
                                                                ByVal x As Integer, _
                                                                ByVal y As Integer, _
                                                                ByVal dx As Integer, _
                                                                ByVal dy As Integer, _
                                                                ByVal SrcX As Integer, _
                                                                ByVal SrcY As Integer, _
                                                                ByVal Scan As Integer, _
                                                                ByVal NumScans As Integer, _
                                                                ByVal Bits As IntPtr, _
                                                                ByVal BitsInfo As IntPtr, _
                                                                ByVal wUsage As Integer) As Integer

    ''' <summary>
    ''' Tells SetDIBitsToDevice that any colour table holds literal RGB values, not palette indexes.
    ''' </summary>
    Private Const DIB_RGB_COLORS As Integer = 0

    Public Declare Function FreeImage_GetVersion Lib "FreeImage.dll" () As String
    Public Declare Function FreeImage_GetCopyrightMessage Lib "FreeImage.dll" () As String

    ' File ------------------------------------------------------------------------------

    Public Enum FIF
        ''' <summary>
        ''' Returned for formats that cannot be mapped or detected, and both factory methods throw
        ''' when they get it.
        ''' </summary>
        FIF_UNKNOWN = -1
        FIF_BMP = 0
        FIF_ICO = 1
        FIF_JPEG = 2
        FIF_JNG = 3
        FIF_KOALA = 4
        FIF_LBM = 5
        FIF_MNG = 6
        FIF_PBM = 7
        FIF_PBMRAW = 8
        FIF_PCD = 9
        FIF_PCX = 10
        FIF_PGM = 11
        FIF_PGMRAW = 12
        FIF_PNG = 13
        FIF_PPM = 14
        FIF_PPMRAW = 15
        FIF_RAS = 16
        FIF_TARGA = 17
        FIF_TIFF = 18
        FIF_WBMP = 19
        FIF_PSD = 20
        FIF_CUT = 21
        ''' <summary>
        ''' Shares the value 5 with FIF_LBM, so the two names compare equal.
        ''' </summary>
        FIF_IFF = 5
        FIF_XBM = 22
        FIF_XPM = 23
    End Enum

    ''' <summary>
    ''' Native bitmap handle set by a factory method and read by width, height and toBitmap; Dispose
    ''' sets it back to zero.
    ''' </summary>
    Private cFIBImage As IntPtr
    ''' <summary>
    ''' Non-zero only for instances built by fromBitmap, and Dispose uses it to decide whether
    ''' cIPrBuffer must be freed as well.
    ''' </summary>
    Private cIPrStream As IntPtr
    ''' <summary>
    ''' The unmanaged copy of the encoded image that fromBitmap's stream reads; Dispose frees it.
    ''' </summary>
    Private cIPrBuffer As IntPtr

    Public ReadOnly Property width() As UInteger
        Get
            Return FreeImage_GetWidth(cFIBImage)
        End Get
    End Property

    Public ReadOnly Property height() As UInteger
        Get
            Return FreeImage_GetHeight(cFIBImage)
        End Get
    End Property

    ''' <summary>
    ''' The stream is closed before its backing buffer is freed because the stream reads from that
    ''' buffer. Zeroing cIPrStream makes a second call skip the stream branch.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        FreeImage_Unload(cFIBImage)
        cFIBImage = IntPtr.Zero

        If Not cIPrStream.Equals(IntPtr.Zero) Then
            FreeImage_CloseMemory(cIPrStream)
            System.Runtime.InteropServices.Marshal.FreeHGlobal(cIPrBuffer)
            cIPrStream = IntPtr.Zero
        End If
    End Sub
    Public Function toBitmap() As Bitmap
        Try
            Dim Bitmap1 As Bitmap
            ' Convert.ToInt32 throws OverflowException for a UInteger above Int32.MaxValue rather
            ' than wrapping to a negative size.
            Bitmap1 = New Bitmap(Convert.ToInt32(FreeImage_GetWidth(cFIBImage)), _
                                 Convert.ToInt32(FreeImage_GetHeight(cFIBImage)))

            Using g As Graphics = Graphics.FromImage(Bitmap1)

                Dim hdc As IntPtr = g.GetHdc()

                Try
                    SetDIBitsToDevice(hdc, _
                                      0, _
                                      0, _
                                      Bitmap1.Width, _
                                      Bitmap1.Height, _
                                      0, _
                                      0, _
                                      0, _
                                      Bitmap1.Height, _
                                      FreeImage_GetBits(cFIBImage), _
                                      FreeImage_GetInfo(cFIBImage), _
                                      DIB_RGB_COLORS)
                Finally
                    ' The device context is released in Finally so the Graphics object can be
                    ' disposed even if the blit throws.
                    g.ReleaseHdc(hdc)
                End Try
            End Using
            Return Bitmap1

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Maps by the lowercase name that ImageFormat.ToString gives for the built-in formats. For
    ''' example, ImageFormat.Jpeg gives "jpeg" and maps to FIF_JPEG, while ImageFormat.Png gives
    ''' "png" and falls to FIF_UNKNOWN.
    ''' </summary>
    Public Shared Function imagingFormatToFIF(ByVal iFormat As System.Drawing.Imaging.ImageFormat) As FIF
        Dim lFormat As String = iFormat.ToString.ToLower

        Select Case lFormat
            Case "bmp"
                Return FIF.FIF_BMP
            Case "jpeg"
                Return FIF.FIF_JPEG
            Case Else
                Return FIF.FIF_UNKNOWN
        End Select
    End Function

    Public Shared Function fromFile(ByVal iFileName As String) As freeImage
        ' FreeImage chooses the format from the file name, so a name with an unrecognised
        ' extension is rejected here before any load.
        Dim lFIF As FIF = FreeImage_GetFIFFromFilename(iFileName)
        If lFIF = FIF.FIF_UNKNOWN Then
            Throw New Exception("That file format is unknown.")
        End If

        Dim lDIB As IntPtr = FreeImage_Load(lFIF, iFileName, 0)

        Dim lOutput As New freeImage
        lOutput.cIPrStream = IntPtr.Zero
        lOutput.cFIBImage = lDIB

        Return lOutput
    End Function

    ''' <summary>
    ''' The returned instance keeps both the stream and the unmanaged buffer, and they stay alive
    ''' until Dispose.
    ''' </summary>
    Public Shared Function fromBitmap(ByVal iBitmap As Bitmap, ByVal iFormat As System.Drawing.Imaging.ImageFormat)
        Dim lFIF As FIF = imagingFormatToFIF(iFormat)

        If lFIF = FIF.FIF_UNKNOWN Then
            Throw New Exception("Image format not support for conversion from .NET to FreeImage object.")
        End If

        Dim lMS As New System.IO.MemoryStream
        ' GDI+ encodes the Bitmap into the requested format, so FreeImage decodes the bytes
        ' written here, not the raw pixels.
        iBitmap.Save(lMS, iFormat)
        lMS.Flush()

        ' VB array bounds are upper bounds, so Length - 1 gives exactly Length bytes; a 1000-byte
        ' stream yields indices 0 to 999.
        Dim lData(lMS.Length - 1) As Byte
        ' Save leaves the position at the end, so without this rewind Read would copy nothing.
        lMS.Position = 0
        lMS.Read(lData, 0, lMS.Length)

        lMS.Close()

        ' The bytes go to unmanaged memory because the garbage collector can move a managed array,
        ' while native code needs a fixed address.
        Dim lBytePtr As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(lData.Length)
        System.Runtime.InteropServices.Marshal.Copy(lData, 0, lBytePtr, lData.Length)

        Dim lIPRStream As IntPtr = FreeImage_OpenMemory(lBytePtr, lData.Length)

        Dim lDIB As IntPtr = FreeImage_LoadFromMemory(lFIF, lIPRStream, 0)

        Dim lOutput As New freeImage
        lOutput.cIPrStream = lIPRStream
        lOutput.cIPrBuffer = lBytePtr
        lOutput.cFIBImage = lDIB

        Return lOutput
    End Function
End Class
