' Builds and parses the 128-byte header of a DDS texture file. Each header field lives in its own
' small byte array, and the properties convert those arrays to and from integers or strings.
' CreateDDSHeader and ReadDDSHeader copy every field array to or from a fixed offset in one
' buffer, so both depend on the same offset table. The constructor preloads values so that a
' caller can set fields such as height and width and then write a header. Pixel bytes are kept
' apart in Data, and neither header method reads or writes them.
Option Strict Off
Option Explicit On

Public Class clsDDSFile
    'format of data is Little Endian!

    Private m_bytdwMagic(3) As Byte
    Private m_bytdwSurfaceStructureSize(3) As Byte
    Private m_bytdwFlags(3) As Byte
    Private m_bytdwHeight(3) As Byte
    Private m_bytdwWidth(3) As Byte
    Private m_bytdwPitchorLinearSize(3) As Byte
    Private m_bytdwDepth(3) As Byte
    Private m_bytdwMipMapCount(3) As Byte
    ''' <summary>
    ''' The bound of 44 gives 45 elements, but only the first 44 are copied, covering offsets 32 to
    ''' 75.
    ''' </summary>
    Private m_bytReserved1(44) As Byte

    ''' <summary>
    ''' The fields from here through the alpha mask fill offsets 76 to 107, the 32 bytes that the
    ''' constructor records as the pixel format structure size.
    ''' </summary>
    Private m_bytdwPixelFormatStructureSize(3) As Byte
    Private m_bytdwPixelFormatFlags(3) As Byte
    Private m_bytdwPixelFormatStructureFlags(3) As Byte
    Private m_bytdwFourCC(3) As Byte
    Private m_bytdwRGBBitCount(3) As Byte
    Private m_bytdwRBitMask(3) As Byte
    Private m_bytdwGBitMask(3) As Byte
    Private m_bytdwBBitMask(3) As Byte
    Private m_bytdwRGBAlphaBitMask(3) As Byte

    ''' <summary>
    ''' Only the first 12 of the 13 elements in Reserved2 are used, filling offsets 116 to 127 so
    ''' the header ends at exactly 128 bytes.
    ''' </summary>
    Private m_bytdwCaps1(3) As Byte
    Private m_bytdwCaps2(3) As Byte
    Private m_bytReserved2(12) As Byte

    ''' <summary>
    ''' Stays Nothing until a caller assigns it, because no method in the class fills it.
    ''' </summary>
    Private m_bytData() As Byte


    Public Sub New()

        ' Four ASCII bytes, including the space; a string that encodes to fewer than four bytes
        ' would make the four-byte copy in CreateDDSHeader throw.
        dwMagic = "DDS "

        ' 124 is the header length that follows the four-byte magic: 128 - 4.
        dwSurfaceStructureSize = 124


        dwPixelFormatStructureFlags = 4
        dwMipMapCount = 9
        dwFourCC = "DXT1"

        ' These bytes are set directly in file order instead of through the dwCaps1 setter, so
        ' they appear in the output exactly as 08 10 40 00.
        m_bytdwCaps1(0) = &H8
        m_bytdwCaps1(1) = &H10
        m_bytdwCaps1(2) = &H40

        ' &H20 = 32, the span from offset 76 to 107; the other three bytes stay zero.
        m_bytdwPixelFormatStructureSize(0) = &H20


        m_bytdwRGBBitCount(0) = &H0
        m_bytdwRGBBitCount(1) = &H0
        m_bytdwRGBBitCount(2) = &H0
        m_bytdwRGBBitCount(3) = &H0

        ' As with Caps1, the bytes are written one by one, so offsets 8 to 11 come out as 07 10 02
        ' 00.
        m_bytdwFlags(0) = &H7
        m_bytdwFlags(1) = &H10
        m_bytdwFlags(2) = &H2

    End Sub

    Public Property dwMagic() As String
        Get
            ' Decodes every byte in the array, so after ReadDDSHeader it returns the four magic
            ' characters.
            Return System.Text.Encoding.ASCII.GetString(m_bytdwMagic)
        End Get
        Set(ByVal Value As String)
            ' The array takes whatever length the string encodes to, with none of the padding or
            ' truncation that the dwFourCC setter applies.
            m_bytdwMagic = System.Text.Encoding.ASCII.GetBytes(Value)
        End Set
    End Property

    Public Property dwSurfaceStructureSize() As Integer
        Get
            ' BitConverter uses the machine's byte order, so these integer properties match the
            ' little-endian file layout only on little-endian hosts.
            Return BitConverter.ToInt32(m_bytdwSurfaceStructureSize, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwSurfaceStructureSize = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwFlags() As Integer
        Get
            'THIS IS REVERSED
            Return ConvertByteArrayReversedToValue(m_bytdwFlags)
        End Get
        Set(ByVal Value As Integer)
            ' Unlike the BitConverter fields, the flags go through the reversed conversion helpers
            ' in both directions, so the getter and setter mirror each other.
            m_bytdwFlags = ConvertValueToByteArrayReversed(Value)
        End Set
    End Property

    Public Property dwHeight() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwHeight, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwHeight = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwWidth() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwWidth, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwWidth = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwPitchorLinearSize() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwPitchorLinearSize, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwPitchorLinearSize = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwDepth() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwDepth, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwDepth = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwMipMapCount() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwMipMapCount, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwMipMapCount = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwReserved1() As Byte()
        Get
            Return m_bytReserved1
        End Get
        Set(ByVal value As Byte())
            ' The caller's array is kept by reference, and it must hold at least 44 bytes or
            ' CreateDDSHeader throws.
            m_bytReserved1 = value
        End Set
    End Property

    Public Property dwPixelFormatStructureSize() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwPixelFormatStructureSize, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwPixelFormatStructureSize = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwPixelFormatStructureFlags() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwPixelFormatStructureFlags, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwPixelFormatStructureFlags = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwFourCC() As String
        Get
            ' Returns hex text rather than letters: the bytes of "DXT1" come back as
            ' "44-58-54-31".
            Return BitConverter.ToString(m_bytdwFourCC, 0, 4)
        End Get
        Set(ByVal Value As String)
            ' A value of Nothing falls back to the code "DXT5".
            If Value Is Nothing = True Then
                m_bytdwFourCC = System.Text.Encoding.ASCII.GetBytes("DXT5")
            Else
                ' The value is uppercased first, so "dxt3" is stored as DXT3.
                m_bytdwFourCC = System.Text.Encoding.ASCII.GetBytes(Value.ToUpper)
            End If

            ' Forces exactly four bytes: "DX" becomes 44 58 00 00, and longer codes keep only
            ' their first four bytes.
            ReDim Preserve m_bytdwFourCC(3)
        End Set
    End Property

    Public Property dwRGBBitCount() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwRGBBitCount, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwRGBBitCount = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwRBitMask() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwRBitMask, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwRBitMask = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwGBitMask() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwGBitMask, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwGBitMask = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwBBitMask() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwBBitMask, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwBBitMask = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwRGBAlphaBitMask() As Integer
        Get
            Return BitConverter.ToInt32(m_bytdwRGBAlphaBitMask, 0)
        End Get
        Set(ByVal Value As Integer)
            m_bytdwRGBAlphaBitMask = BitConverter.GetBytes(Value)
        End Set
    End Property

    Public Property dwCaps1() As Integer
        Get
            'THIS IS REVERSED
            Return ConvertByteArrayReversedToValue(m_bytdwCaps1)
        End Get
        Set(ByVal Value As Integer)
            ' Uses the same reversed helpers as dwFlags, so a value read here after ReadDDSHeader
            ' writes back to the same four bytes.
            m_bytdwCaps1 = ConvertValueToByteArrayReversed(Value)
        End Set
    End Property

    Public Property dwCaps2() As Integer
        Get
            'THIS IS REVERSED
            Return ConvertByteArrayReversedToValue(m_bytdwCaps2)
        End Get
        Set(ByVal Value As Integer)
            ' Same reversed handling as dwCaps1, applied to offsets 112 to 115.
            m_bytdwCaps2 = ConvertValueToByteArrayReversed(Value)
        End Set
    End Property

    Public Property dwReserved2() As Byte()
        Get
            Return m_bytReserved2
        End Get
        Set(ByVal value As Byte())
            ' The caller's array is kept by reference, and it must hold at least 12 bytes or
            ' CreateDDSHeader throws.
            m_bytReserved2 = value
        End Set
    End Property

    Public Property Data() As Byte()
        Get
            Return m_bytData
        End Get
        Set(ByVal value As Byte())
            m_bytData = value
        End Set
    End Property

    Public Function CreateDDSHeader() As Byte()

        ' A bound of 127 gives 128 bytes, and each slot offset matches the offsets in
        ' ReadDDSHeader, so a header written here reads back field for field.
        Dim p_Output(127) As Byte

        'copy the values into the output array

        System.Array.Copy(m_bytdwMagic, 0, p_Output, 0, 4)
        System.Array.Copy(m_bytdwSurfaceStructureSize, 0, p_Output, 4, 4)
        System.Array.Copy(m_bytdwFlags, 0, p_Output, 8, 4)
        System.Array.Copy(m_bytdwHeight, 0, p_Output, 12, 4)
        System.Array.Copy(m_bytdwWidth, 0, p_Output, 16, 4)
        System.Array.Copy(m_bytdwPitchorLinearSize, 0, p_Output, 20, 4)
        System.Array.Copy(m_bytdwDepth, 0, p_Output, 24, 4)
        System.Array.Copy(m_bytdwMipMapCount, 0, p_Output, 28, 4)
        System.Array.Copy(m_bytReserved1, 0, p_Output, 32, 44)


        System.Array.Copy(m_bytdwPixelFormatStructureSize, 0, p_Output, 76, 4)
        System.Array.Copy(m_bytdwPixelFormatStructureFlags, 0, p_Output, 80, 4)
        ' The FourCC setter always leaves this array at four bytes, so this copy cannot run short.
        System.Array.Copy(m_bytdwFourCC, 0, p_Output, 84, 4)
        System.Array.Copy(m_bytdwRGBBitCount, 0, p_Output, 88, 4)
        System.Array.Copy(m_bytdwRBitMask, 0, p_Output, 92, 4)
        System.Array.Copy(m_bytdwGBitMask, 0, p_Output, 96, 4)
        System.Array.Copy(m_bytdwBBitMask, 0, p_Output, 100, 4)
        System.Array.Copy(m_bytdwRGBAlphaBitMask, 0, p_Output, 104, 4)

        System.Array.Copy(m_bytdwCaps1, 0, p_Output, 108, 4)
        System.Array.Copy(m_bytdwCaps2, 0, p_Output, 112, 4)
        System.Array.Copy(m_bytReserved2, 0, p_Output, 116, 12)

        Return p_Output

    End Function

    Public Function ReadDDSHeader(ByVal p_bytDDSFileData() As Byte) As Boolean

        ' The input must hold at least 128 bytes or Array.Copy throws; the magic and size fields
        ' are copied in without any checks.
        System.Array.Copy(p_bytDDSFileData, 0, m_bytdwMagic, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 4, m_bytdwSurfaceStructureSize, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 8, m_bytdwFlags, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 12, m_bytdwHeight, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 16, m_bytdwWidth, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 20, m_bytdwPitchorLinearSize, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 24, m_bytdwDepth, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 28, m_bytdwMipMapCount, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 32, m_bytReserved1, 0, 44)

        System.Array.Copy(p_bytDDSFileData, 76, m_bytdwPixelFormatStructureSize, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 80, m_bytdwPixelFormatStructureFlags, 0, 4)
        ' The bytes go straight into the existing array, so the four-byte length set by the FourCC
        ' setter is kept.
        System.Array.Copy(p_bytDDSFileData, 84, m_bytdwFourCC, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 88, m_bytdwRGBBitCount, 0, 4)

        System.Array.Copy(p_bytDDSFileData, 92, m_bytdwRBitMask, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 96, m_bytdwGBitMask, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 100, m_bytdwBBitMask, 0, 4)

        System.Array.Copy(p_bytDDSFileData, 104, m_bytdwRGBAlphaBitMask, 0, 4)

        System.Array.Copy(p_bytDDSFileData, 108, m_bytdwCaps1, 0, 4)
        System.Array.Copy(p_bytDDSFileData, 112, m_bytdwCaps2, 0, 4)

        System.Array.Copy(p_bytDDSFileData, 116, m_bytReserved2, 0, 12)

        ' Returns True whenever the copying completes, so failures show up only as exceptions and
        ' never as False.
        ReadDDSHeader = True

    End Function

End Class
