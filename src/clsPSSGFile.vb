''' <summary>
''' Parses the byte image held in PSSGFileData into nested clsDataStructure records and lets callers
''' read or replace single field values in them. ReadPSSGData reads a 16-byte header, then a heading
''' table that maps numeric IDs to names, copying those IDs onto the matching format descriptions in
''' g_objFormat, and then walks the remaining bytes as records whose field layout comes from those
''' descriptions. Its results go into the shared collections g_colHeader, g_colHeadings and
''' g_colData, which it creates anew on each call. GetValueFromCollection and SetValueFromCollection
''' search g_colData, so ReadPSSGData must run first, with g_objFormat already filled.
''' </summary>
Public Class clsPSSGFile
    ''' <summary>
    ''' Serves two roles. As a parsed record, Values holds byte arrays keyed by field name and the
    ''' sub-headings hold child records. As a format description from g_objFormat, Values holds
    ''' clsDataStructure items whose Name, DataSize, UseSizeFromDataValue and OutputType describe
    ''' one field each.
    ''' </summary>
    Public Class clsDataStructure
        Public Enum enmDataTypes
            eDT_ID
            eDT_LargeDataSize
            eDT_DataSize
            eDT_Value
            eDT_Other
        End Enum
        ''' <summary>
        ''' Selects how GetValueFromCollection and SetValueFromCollection convert a field's stored
        ''' bytes: through GetValueFromByteArray, as ASCII text, or as the raw array.
        ''' </summary>
        Public Enum enmOutputTypes
            eOT_Integer
            eOT_String
            eOT_Bytes
        End Enum
        Private m_strName As String
        Private m_strHeading As String
        Private m_intID As Integer
        Private m_intDataValueSize As Integer
        ''' <summary>
        ''' In a format field, a value of zero or more is the field's fixed byte length. A negative
        ''' value means the length is read from the earlier field named by UseSizeFromDataValue.
        ''' </summary>
        Private m_intDataSize As Integer
        Private m_bytData As Byte()
        Private m_enmDataType As enmDataTypes
        Private m_enmOutputType As enmOutputTypes
        Private m_strDescription As String
        ''' <summary>
        ''' Names a field of the same record whose bytes give this field's length. That field must
        ''' come earlier in the format's list, because the lookup goes through the record's Values
        ''' as they have been filled so far.
        ''' </summary>
        Private m_strUseSizeFromDataValue As String
        ''' <summary>
        ''' A Visual Basic Collection keeps insertion order and has case-insensitive string keys,
        ''' and adding a key that is already present throws. SetValueFromCollection depends on the
        ''' order here matching the format's order.
        ''' </summary>
        Private m_colValues As New Collection
        ''' <summary>
        ''' Records built by ReadPSSGData key their children by ID text through AddSubHeading.
        ''' Lookups on format descriptions use lower-case heading names as keys instead.
        ''' </summary>
        Private m_colSubHeadings As New Collection
        Private m_blnCustomHeading As Boolean

        Public Property ID() As Integer
            Get
                Return m_intID
            End Get
            Set(ByVal value As Integer)
                m_intID = value
            End Set
        End Property
        Public Property Name() As String
            Get
                Return m_strName
            End Get
            Set(ByVal value As String)
                m_strName = value
            End Set
        End Property
        Public Property Heading() As String
            Get
                Return m_strHeading
            End Get
            Set(ByVal value As String)
                m_strHeading = value
            End Set
        End Property
        Public Property DataSize() As Integer
            Get
                Return m_intDataSize
            End Get
            Set(ByVal value As Integer)
                m_intDataSize = value
            End Set
        End Property
        Public Property DataValueSize() As Integer
            Get
                Return m_intDataValueSize
            End Get
            Set(ByVal value As Integer)
                m_intDataValueSize = value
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
        Public Property Values() As Collection
            Get
                Return m_colValues
            End Get
            Set(ByVal value As Collection)
                m_colValues = value
            End Set
        End Property
        Public Property DataType() As enmDataTypes
            Get
                Return m_enmDataType
            End Get
            Set(ByVal value As enmDataTypes)
                m_enmDataType = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return m_strDescription
            End Get
            Set(ByVal value As String)
                m_strDescription = value
            End Set
        End Property
        Public Property OutputType() As enmOutputTypes
            Get
                Return m_enmOutputType
            End Get
            Set(ByVal value As enmOutputTypes)
                m_enmOutputType = value
            End Set
        End Property
        Public Property UseSizeFromDataValue() As String
            Get
                Return m_strUseSizeFromDataValue
            End Get
            Set(ByVal value As String)
                m_strUseSizeFromDataValue = value
            End Set
        End Property
        Public Property CustomHeading() As Boolean
            Get
                Return m_blnCustomHeading
            End Get
            Set(ByVal value As Boolean)
                m_blnCustomHeading = value
            End Set
        End Property
        ''' <summary>
        ''' Keys sub-headings by the decimal text of ID. On a duplicate, the passed object's own ID
        ''' is raised by 1000 until it is free before it is added, so a caller that reads ID
        ''' afterwards sees the new value.
        ''' </summary>
        Public Function AddSubHeading(ByVal p_objSubHeading As clsDataStructure)
            Do While m_colSubHeadings.Contains(p_objSubHeading.ID)
                Debug.Print("Duplicate ID Found: " & p_objSubHeading.ID & " - " & p_objSubHeading.Heading)
                p_objSubHeading.ID += 1000
            Loop
            m_colSubHeadings.Add(p_objSubHeading, p_objSubHeading.ID)

            Return True
        End Function
        ReadOnly Property GetSubHeadingsCollection() As Collection
            Get
                Return m_colSubHeadings
            End Get
        End Property

        ''' <summary>
        ''' The heading is lower-cased so that it matches the lower-case keys used for format
        ''' sections. A record whose Heading is Nothing throws here.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Heading.ToLower()
        End Function
    End Class
    Public Class clsPSSGTexture
        Private m_intWidth As Integer
        Private m_intHeight As Integer
        Public Property Width() As Integer
            Get

            End Get
            Set(ByVal value As Integer)

            End Set
        End Property
    End Class
    ''' <summary>
    ''' Holds the whole file image. It must be set before ReadPSSGData, and every offset the parser
    ''' uses indexes into it.
    ''' </summary>
    Private m_bytPSSGFileData As Byte()
    Private m_bytFormatName(3) As Byte 'Always 4 bytes
    Private m_bytDataSize(3) As Byte
    Private m_bytUnknown1(3) As Byte
    Private m_bytHeaderTitleCount(3) As Byte
    Private m_colHeadings As Collection
    Private m_colLookupHeadings As Collection
    Public Property PSSGFileData() As Byte()
        Get
            Return m_bytPSSGFileData
        End Get
        Set(ByVal value As Byte())
            m_bytPSSGFileData = value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the array with the ASCII bytes of the given string, so its length
    ''' follows the string's length.
    ''' </summary>
    Public Property FormatName() As String
        Get
            Return (System.Text.ASCIIEncoding.ASCII.GetString(m_bytFormatName))
        End Get
        Set(ByVal value As String)
            m_bytFormatName = System.Text.ASCIIEncoding.ASCII.GetBytes(value)
        End Set
    End Property
    Public Property DataSize() As Integer
        Get
            Return ConvertByteArrayReversedToValue(m_bytDataSize)
        End Get
        Set(ByVal value As Integer)
            m_bytDataSize = ConvertValueToByteArrayReversed(value)
        End Set
    End Property
    Public Property Unknown1() As Integer
        Get
            Return ConvertByteArrayReversedToValue(m_bytUnknown1)
        End Get
        Set(ByVal value As Integer)
            m_bytUnknown1 = ConvertValueToByteArrayReversed(value)
        End Set
    End Property
    Public Property HeaderTitleCount() As Integer
        Get
            Return ConvertByteArrayReversedToValue(m_bytHeaderTitleCount)
        End Get
        Set(ByVal value As Integer)
            m_bytHeaderTitleCount = ConvertValueToByteArrayReversed(value)
        End Set
    End Property

    ''' <summary>
    ''' Gives the shared table filled by ReadPSSGData. Entries are keyed by the ID as decimal text,
    ''' which is how the data phase maps a record's ID to its heading name.
    ''' </summary>
    ReadOnly Property GetHeadingsCollection() As Collection
        Get
            Return g_colHeadings
        End Get
    End Property

    ''' <summary>
    ''' Throws unless the range from offset to offset + size lies inside the file. The test is
    ''' written as offset &gt; Length - size so that offset + size is never computed and cannot
    ''' overflow. With Length 100 and offset 96, a size of 4 passes (96 &gt; 96 is false) and a size
    ''' of 5 fails (96 &gt; 95). A size of 0 is allowed even at offset = Length.
    ''' </summary>
    Private Sub CheckFileRange(ByVal p_intOffset As Integer, ByVal p_intSize As Integer)
        If p_intSize < 0 OrElse p_intOffset < 0 OrElse p_intOffset > m_bytPSSGFileData.Length - p_intSize Then
            Throw New System.IO.InvalidDataException("PSSG data extends past the end of the file.")
        End If
    End Sub

    ''' <summary>
    ''' One cursor, l_intByteCount, runs through the heading table and then the data. Variable
    ''' lengths are checked with CheckFileRange, while fixed four-byte reads rely on Array.Copy
    ''' throwing when too few bytes remain. The function either returns True or throws.
    ''' </summary>
    Public Function ReadPSSGData() As Boolean
        Dim l_bytDataID(3) As Byte, l_bytID(3) As Byte, l_intHeading As Integer
        Dim l_bytHeading() As Byte, l_bytTemp(3) As Byte, l_intSubHeadingCount As Integer, l_bytTemp2(3) As Byte
        Dim l_bytHeading2() As Byte, l_intDataSize As Integer
        Dim l_bytData() As Byte
        Dim l_intSection As Integer, l_objStructure As clsDataStructure, l_objStructure2 As clsDataStructure, l_objStructureValue As clsDataStructure
        Dim l_intByteCount As Integer, l_bytSize(3) As Byte, l_intSubValue As Integer = 0, l_objFormatStructure As clsDataStructure, l_intHeadingEnd As Integer
        Dim l_objStruct As clsDataStructure, l_objSubStructure As clsDataStructure

        g_colHeader = New Collection
        'Header
        Dim l_objHeader As New clsDataStructure
        ' The header fields sit at fixed offsets 0, 4, 8 and 12, so a file shorter than 16 bytes
        ' makes Array.Copy throw.
        Array.Copy(m_bytPSSGFileData, 0, m_bytFormatName, 0, 4)
        ' The member array itself is added, not a copy, so the header record and this field share
        ' the bytes just copied in.
        l_objHeader.Values.Add(m_bytFormatName, "Format")
        Array.Copy(m_bytPSSGFileData, 4, m_bytDataSize, 0, 4)
        l_objHeader.Values.Add(m_bytDataSize, "Size")
        Array.Copy(m_bytPSSGFileData, 8, m_bytUnknown1, 0, 4)
        l_objHeader.Values.Add(m_bytUnknown1, "Unknown 1")
        Array.Copy(m_bytPSSGFileData, 12, m_bytHeaderTitleCount, 0, 4)
        l_objHeader.Values.Add(m_bytHeaderTitleCount, "Header Title Count")
        ' The flag comes from the raw header-count bytes in BitConverter's platform order, without
        ' reversal, compared against a constant. In this class it only chooses the ID given to the
        ' added "EF" sub-heading below.
        If BitConverter.ToInt32(m_bytHeaderTitleCount, 0) < &HEE000000 Then
            g_blnDirtGame = True
        Else
            g_blnDirtGame = False
        End If

        g_colHeader.Add(l_objHeader)

        'Headings
        g_colHeadings = New Collection
        ' The heading table starts right after the 16 header bytes.
        l_intByteCount = 16 'Count all the bytes in each heading, so we know where the data starts for each item
        ' Each entry holds a four-byte ID, a four-byte name length, the ASCII name, a four-byte
        ' sub-heading count, and then that many groups of ID, length and name. A count of 0 skips
        ' the table.
        For l_intHeading = 1 To HeaderTitleCount
            l_objStructure = New clsDataStructure
            Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytID, 0, 4)
            l_objStructure.ID = GetValueFromByteArray(l_bytID)
            l_intByteCount += 4
            Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytTemp, 0, 4)
            l_intDataSize = GetValueFromByteArray(l_bytTemp)
            l_intByteCount += 4
            CheckFileRange(l_intByteCount, l_intDataSize)
            ' A length of 0 gives ReDim an upper bound of -1, which produces an empty array and an
            ' empty heading.
            ReDim l_bytHeading(l_intDataSize - 1)
            Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytHeading, 0, l_intDataSize)
            l_objStructure.Heading = Text.ASCIIEncoding.ASCII.GetString(l_bytHeading)
            l_intByteCount += l_intDataSize
            Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytTemp2, 0, 4)
            l_intSubHeadingCount = GetValueFromByteArray(l_bytTemp2)
            l_intByteCount += 4
            ' The format description is found by lower-case name and given this file's ID. Data
            ' records carry only IDs, so this is what links them to a layout later on. The
            ' descriptions are shared and change with each file read.
            If g_objFormat.Sections.Contains(l_objStructure.Heading.ToLower) Then
                l_objFormatStructure = g_objFormat.Sections(l_objStructure.Heading.ToLower)
                l_objFormatStructure.ID = l_objStructure.ID
            End If
            'Sub Heading
            For l_intSection = 1 To l_intSubHeadingCount
                Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytTemp2, 0, 4)
                l_intByteCount += 4
                Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytTemp, 0, 4)
                l_intDataSize = GetValueFromByteArray(l_bytTemp)
                l_intByteCount += 4
                CheckFileRange(l_intByteCount, l_intDataSize)
                ReDim l_bytHeading2(l_intDataSize - 1)
                Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytHeading2, 0, l_intDataSize)
                l_intByteCount += l_intDataSize
                l_objStructure2 = New clsDataStructure
                l_objStructure2.Heading = Text.ASCIIEncoding.ASCII.GetString(l_bytHeading2)
                ' AddSubHeading may raise this ID by 1000 on a duplicate, and the code below
                ' copies the possibly raised ID into the format.
                l_objStructure2.ID = GetValueFromByteArray(l_bytTemp2)
                l_objStructure.AddSubHeading(l_objStructure2)
                If g_objFormat.Sections.Contains(l_objStructure.Heading.ToLower) Then
                    l_objFormatStructure = g_objFormat.Sections(l_objStructure.Heading.ToLower)
                    If l_objFormatStructure.GetSubHeadingsCollection.Contains(l_objStructure2.Heading.ToLower) Then
                        l_objFormatStructure = l_objFormatStructure.GetSubHeadingsCollection(l_objStructure2.Heading.ToLower)
                        l_objFormatStructure.ID = l_objStructure2.ID
                    End If
                End If
            Next
            ' For these three sections, an "EF" sub-heading that is not read from the file is
            ' added. The lookups that follow skip Contains, so the format must have the section
            ' and an "ef" sub-heading, or the Collection raises an error.
            If l_objStructure.Heading.ToLower = "texture" Or l_objStructure.Heading.ToLower = "datablock" Or l_objStructure.Heading.ToLower = "shaderinstance" Then
                l_objStructure2 = New clsDataStructure
                l_objStructure2.Heading = "EF"
                If g_blnDirtGame Then 'Old
                    l_objStructure2.ID = &H55
                Else
                    l_objStructure2.ID = &HEF
                End If
                l_objStructure.AddSubHeading(l_objStructure2)
                l_objFormatStructure = g_objFormat.Sections(l_objStructure.Heading.ToLower)
                l_objFormatStructure = l_objFormatStructure.GetSubHeadingsCollection(l_objStructure2.Heading.ToLower)
                l_objFormatStructure.ID = l_objStructure2.ID
            ElseIf l_objStructure.Heading.ToLower = "cubemaptexture" Then
                l_objFormatStructure = g_objFormat.Sections("texture")
                For Each l_objStruct In l_objFormatStructure.GetSubHeadingsCollection
                    l_objStructure2 = g_objFormat.Sections("cubemaptexture")
                    l_objStructure2 = l_objStructure2.GetSubHeadingsCollection(l_objStruct.Name.ToLower)
                    l_objStructure2.ID = l_objStruct.ID
                Next
            End If

            ' The key is the ID as text. A second top-level heading with the same ID makes
            ' Collection.Add throw.
            g_colHeadings.Add(l_objStructure, l_objStructure.ID)
        Next

        'Data 

        g_colData = New Collection
        ' Each pass reads one record and then its children, if it has any, until the cursor
        ' reaches the end of the file.
        While l_intByteCount < m_bytPSSGFileData.Length

            l_objStructure = New clsDataStructure
            Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytDataID, 0, 4)
            ' The ID is only peeked at, and the cursor does not move. The format's field list is
            ' therefore read starting again at these same four bytes.
            l_objStructure.ID = GetValueFromByteArray(l_bytDataID)

            ' An ID that is missing from the heading table makes the Collection lookup throw.
            l_objStructure2 = GetHeadingsCollection(CStr(l_objStructure.ID))
            l_objStructure.Heading = l_objStructure2.Heading

            Debug.Print(l_objStructure.ID.ToString & " " & l_objStructure.Heading)
            l_objFormatStructure = g_objFormat.Sections(l_objStructure2.Heading.ToLower)
            For Each l_objStructureValue In l_objFormatStructure.Values
                ' For example, a field with DataSize 4 reads four bytes. A field with DataSize -1
                ' and UseSizeFromDataValue "size" reads as many bytes as the earlier "size"
                ' field's value gives.
                If l_objStructureValue.DataSize >= 0 Then
                    l_intSubValue = l_objStructureValue.DataSize
                Else
                    l_bytSize = l_objStructure.Values(l_objStructureValue.UseSizeFromDataValue)
                    l_intSubValue = GetValueFromByteArray(l_bytSize)
                End If
                'Temp
                If (l_objStructure.Heading.ToLower = "textureimageblockdata" Or l_objStructure.Heading.ToLower = "datablockdata" Or l_objStructure.Heading.ToLower = "shaderinput" Or l_objStructure.Heading.ToLower = "indexsourcedata" Or l_objStructure.Heading.ToLower = "transform" Or l_objStructure.Heading.ToLower = "boundingbox") And l_objStructureValue.Name.ToLower = "value" Then
                    l_intSubValue = l_intSubValue - 4  'Remove ID from Value
                    If l_intByteCount + l_intSubValue > m_bytPSSGFileData.Length Then
                        l_intSubValue = (m_bytPSSGFileData.Length - l_intByteCount)
                    End If
                End If
                'Temp
                CheckFileRange(l_intByteCount, l_intSubValue)
                ReDim l_bytData(l_intSubValue - 1)
                Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytData, 0, l_intSubValue)
                ' Field names act as keys, so two format fields with the same name, even differing
                ' only in case, would make this Add throw.
                l_objStructure.Values.Add(l_bytData, l_objStructureValue.Name)
                l_intByteCount = l_intByteCount + l_intSubValue
            Next
            ' If the format has no sub-headings, the record is a leaf. Otherwise its "size" field
            ' gives the byte length of the children that follow its own fields.
            If l_objFormatStructure.GetSubHeadingsCollection.Count = 0 Then
                g_colData.Add(l_objStructure)
            Else  'Get SubHeadings
                ' The four bytes are reversed before BitConverter reads them. On a little-endian
                ' host this reads the most significant byte first, so 00 00 00 20 gives 32.
                Array.Copy(l_objStructure.Values("size"), l_bytID, 4) 'Get Length of Data
                Array.Reverse(l_bytID)
                l_intHeadingEnd = l_intByteCount + BitConverter.ToInt32(l_bytID, 0)
                ' Children are read until the cursor reaches or passes the end computed from
                ' "size". A child that reads past that end stops the loop after it is stored.
                While l_intByteCount < l_intHeadingEnd

                    l_objSubStructure = New clsDataStructure
                    Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytDataID, 0, 4)
                    l_objSubStructure.ID = GetValueFromByteArray(l_bytDataID)
                    ' The layout is reset to the section's layout for each child. If no format
                    ' sub-heading has the child's ID, the child is read with the section's own
                    ' field list.
                    l_objFormatStructure = g_objFormat.Sections(l_objStructure2.Heading.ToLower)
                    For Each l_objStruct In l_objFormatStructure.GetSubHeadingsCollection
                        If l_objStruct.ID = l_objSubStructure.ID Then
                            l_objFormatStructure = l_objFormatStructure.GetSubHeadingsCollection(l_objStruct.Name.ToLower)
                            Exit For
                        End If
                    Next
                    For Each l_objStructureValue In l_objFormatStructure.Values
                        If l_objStructureValue.DataSize >= 0 Then
                            l_intSubValue = l_objStructureValue.DataSize
                        Else
                            ' The size is looked up in the child's own values, so the field it
                            ' names must come earlier in the child's layout.
                            l_bytSize = l_objSubStructure.Values(l_objStructureValue.UseSizeFromDataValue)
                            l_intSubValue = GetValueFromByteArray(l_bytSize)
                        End If
                        CheckFileRange(l_intByteCount, l_intSubValue)
                        ReDim l_bytData(l_intSubValue - 1)
                        Array.Copy(m_bytPSSGFileData, l_intByteCount, l_bytData, 0, l_intSubValue)
                        l_objSubStructure.Values.Add(l_bytData, l_objStructureValue.Name)
                        l_intByteCount = l_intByteCount + l_intSubValue
                    Next
                    ' Children are keyed by ID text. A second child with the same ID is stored
                    ' under ID + 1000, a third under ID + 2000, and so on.
                    l_objStructure.AddSubHeading(l_objSubStructure)
                End While
                ' The parent is stored only after all its children have been read.
                g_colData.Add(l_objStructure)
            End If

        End While

        Return True
    End Function
    ''' <summary>
    ''' p_intIndex is the 1-based count of records with heading p_strSection, in file order.
    ''' p_strSection is compared with lower-cased headings, so it must be given in lower case. An
    ''' empty p_strSubSection reads a field of the record itself. Otherwise the child is the one
    ''' whose key is the ID returned by FindID, which reaches only the first child with that ID. The
    ''' function returns Nothing when fewer records match.
    ''' </summary>
    Public Function GetValueFromCollection(ByVal p_intIndex As Integer, ByVal p_strSection As String, ByVal p_strSubSection As String, ByVal p_strSubSectionPart As String) As Object
        Dim l_objStructure As clsDataStructure, l_objStructure2 As clsDataStructure, l_objStructure3 As clsDataStructure, l_objStructure4 As clsDataStructure
        Dim l_intCount As Integer, l_colSubSections As Collection, l_intSearchID As Integer

        For Each l_objStructure In g_colData
            If l_objStructure.Heading.ToLower = p_strSection Then
                l_intCount = l_intCount + 1
                If p_intIndex = l_intCount Then
                    If p_strSubSection = "" Then
                        l_objStructure2 = l_objStructure
                        l_objStructure3 = g_objFormat.Sections(p_strSection)
                        l_objStructure3 = l_objStructure3.Values.Item(p_strSubSectionPart)
                    Else 'Need to find the Heading ID to pull the structure from
                        l_colSubSections = l_objStructure.GetSubHeadingsCollection
                        l_intSearchID = FindID(p_strSection, p_strSubSection)
                        ' A missing key makes the Collection throw instead of returning Nothing.
                        l_objStructure2 = l_colSubSections(l_intSearchID.ToString)
                        l_objStructure3 = g_objFormat.Sections(p_strSection)
                        l_objStructure4 = l_objStructure3.GetSubHeadingsCollection(p_strSubSection)
                        l_objStructure3 = l_objStructure4.Values(p_strSubSectionPart)
                    End If
                    ' The format field, not the stored bytes, decides the conversion.
                    If l_objStructure3.OutputType = clsDataStructure.enmOutputTypes.eOT_Integer Then
                        Return GetValueFromByteArray(l_objStructure2.Values(p_strSubSectionPart))
                    ElseIf l_objStructure3.OutputType = clsDataStructure.enmOutputTypes.eOT_String Then
                        Return Text.ASCIIEncoding.ASCII.GetString(CType(l_objStructure2.Values(p_strSubSectionPart), Byte()))
                    ElseIf l_objStructure3.OutputType = clsDataStructure.enmOutputTypes.eOT_Bytes Then
                        Return CType(l_objStructure2.Values(p_strSubSectionPart), Byte())
                    End If

                End If

            End If
        Next 'l_objStructure

        Return Nothing
    End Function
    ''' <summary>
    ''' Finds the field the same way GetValueFromCollection does and replaces its bytes. It returns
    ''' True for the first record that matches and False if there are fewer than p_intIndex matches.
    ''' Only that one value changes, and the record's other values, such as a size field, stay as
    ''' they were.
    ''' </summary>
    Public Function SetValueFromCollection(ByVal p_intIndex As Integer, ByVal p_strSection As String, ByVal p_strSubSection As String, ByVal p_strSubSectionPart As String, ByVal p_objValue As Object) As Boolean
        Dim l_objStructure As clsDataStructure, l_objStructure2 As clsDataStructure, l_objStructure3 As clsDataStructure, l_objStructure4 As clsDataStructure
        Dim l_intCount As Integer, l_colSubSections As Collection, l_intSearchID As Integer, l_intSubPartIndex As Integer
        Dim l_objSubPart As clsDataStructure, l_bytTemp() As Byte, l_intLoop As Integer

        For Each l_objStructure In g_colData
            If l_objStructure.Heading.ToLower = p_strSection Then
                l_intCount = l_intCount + 1
                If p_intIndex = l_intCount Then
                    If p_strSubSection = "" Then
                        l_objStructure2 = l_objStructure
                        l_objStructure3 = g_objFormat.Sections(p_strSection)
                        l_objStructure3 = l_objStructure3.Values.Item(p_strSubSectionPart)
                        ' Finds the field's 1-based position in the format's list by comparing
                        ' names without regard to case. If no name matches, the index stays 0, and
                        ' the Remove below then raises an error.
                        For l_intLoop = 1 To g_objFormat.Sections(p_strSection).values.Count
                            l_objSubPart = g_objFormat.Sections(p_strSection).values(l_intLoop)
                            If l_objSubPart.Name.ToLower = p_strSubSectionPart.ToLower Then
                                l_intSubPartIndex = l_intLoop
                                Exit For
                            End If
                        Next

                    Else 'Need to find the Heading ID to pull the structure from
                        l_colSubSections = l_objStructure.GetSubHeadingsCollection
                        l_intSearchID = FindID(p_strSection, p_strSubSection)
                        l_objStructure2 = l_colSubSections(l_intSearchID.ToString)
                        l_objStructure3 = g_objFormat.Sections(p_strSection)
                        l_objStructure4 = l_objStructure3.GetSubHeadingsCollection(p_strSubSection)
                        l_objStructure3 = l_objStructure4.Values(p_strSubSectionPart)
                        ' The same position search, run over the child format's field list.
                        For l_intLoop = 1 To l_objStructure4.Values.Count
                            l_objSubPart = l_objStructure4.Values(l_intLoop)
                            If l_objSubPart.Name.ToLower = p_strSubSectionPart.ToLower Then
                                l_intSubPartIndex = l_intLoop
                                Exit For
                            End If
                        Next
                    End If
                    ' Removes the value by position and reinserts it after position - 1, or first
                    ' for position 1. This keeps the record's value order the same as the format's,
                    ' which is the order ReadPSSGData added them in.
                    l_objStructure2.Values.Remove(l_intSubPartIndex)
                    If l_objStructure3.OutputType = clsDataStructure.enmOutputTypes.eOT_Integer Then
                        ' p_objValue is an Object, so the BitConverter overload is chosen from its
                        ' type at run time. An Integer gives four bytes and a Long gives eight. On
                        ' a little-endian host, the reversal turns the Integer 32 into 00 00 00
                        ' 20.
                        l_bytTemp = BitConverter.GetBytes(p_objValue)
                        Array.Reverse(l_bytTemp)
                    ElseIf l_objStructure3.OutputType = clsDataStructure.enmOutputTypes.eOT_String Then
                        ' The string is written as ASCII with no padding or trimming to the
                        ' field's length.
                        l_bytTemp = Text.ASCIIEncoding.ASCII.GetBytes(p_objValue)
                    ElseIf l_objStructure3.OutputType = clsDataStructure.enmOutputTypes.eOT_Bytes Then
                        l_bytTemp = CType(p_objValue, Byte())
                    End If
                    If l_intSubPartIndex = 1 Then
                        l_objStructure2.Values.Add(l_bytTemp, p_strSubSectionPart, 1)
                    Else
                        ' For example, a field at position 3 is added after item 2 and so lands
                        ' back at position 3. The key is the caller's string, and because
                        ' Collection keys ignore case, later lookups in any case still find it.
                        l_objStructure2.Values.Add(l_bytTemp, p_strSubSectionPart, , l_intSubPartIndex - 1)
                    End If
                    Return True

                End If

            End If
        Next 'l_objStructure

        Return False
    End Function
End Class
