''' <summary>
''' Layout table for the scene and texture file sections. Each entry is a
''' clsPSSGFile.clsDataStructure keyed by its lower-case section name. Its Values hold the section's
''' own header fields, and its sub-headings hold named sub-sections, each with its own Values.
''' Entries are added only through AddFormatItem.
''' </summary>
Public Class clsPSSGFormat
    ''' <summary>
    ''' Holds a values collection and a sub-sections collection. The setters swap the whole
    ''' Collection reference rather than copying items.
    ''' </summary>
    Public Class clsDataValueStructure
        ''' <summary>
        ''' Each instance starts with its own empty Collection, so Values can be read and added to
        ''' right after construction with no null check. That holds until someone assigns Nothing
        ''' through the setter below.
        ''' </summary>
        Private m_colValues As New Collection
        ''' <summary>
        ''' This is a separate Collection from m_colValues, so a key used in one never clashes with
        ''' the same key used in the other, even though both compare keys without regard to case.
        ''' </summary>
        Private m_colSubSections As New Collection

        ''' <summary>
        ''' Assigning a new Collection here replaces the one returned to earlier callers. Their
        ''' reference keeps pointing at the old collection.
        ''' </summary>
        Public Property Values() As Collection
            Get
                ' Hands out the live reference, not a copy. Anything a caller adds to or removes
                ' from the returned object changes what this instance holds and what every other
                ' holder sees.
                Return m_colValues
            End Get
            Set(ByVal value As Collection)
                ' The incoming value is not checked. Assigning Nothing makes the getter return
                ' Nothing, and a later Add through that result raises a NullReferenceException.
                m_colValues = value
            End Set
        End Property

        ''' <summary>
        ''' Works like Values: the getter returns the live collection and the setter swaps the
        ''' reference. The two collections can therefore be replaced independently, and replacing
        ''' one leaves the other untouched.
        ''' </summary>
        Public Property SubSections() As Collection
            Get
                ' Returned by reference, as in Values, so a sub-section added through one caller's
                ' reference is visible through every other reference to the same collection.
                Return m_colSubSections
            End Get
            Set(ByVal value As Collection)
                ' The previous collection is neither cleared nor merged into the new one. Its
                ' items stay reachable only through references taken before this assignment.
                m_colSubSections = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Maps section name to its structure. This Collection raises an ArgumentException when a key
    ''' is added twice and when Item is asked for a key it does not hold.
    ''' </summary>
    Private m_colSections As New Collection

    ''' <summary>
    ''' Fills the table once per instance. A second call on the same instance throws at the first
    ''' AddFormatItem, because every field would be re-added under an existing key. Each Setup
    ''' method creates a different section, so the order of these calls does not matter. The order
    ''' inside each method does matter.
    ''' </summary>
    Public Function SetupFormat()
        ' Each Setup call below works only through AddFormatItem, and nothing here catches
        ' exceptions. A failure in one of them ends SetupFormat at that point, and the sections
        ' already added stay in m_colSections, so the table is left partly filled. This first call
        ' adds pssgdatabase with 18 fields: 3 header fields and five sub-sections of 3 fields
        ' each.
        SetupPSSGDatabase()
        ' Adds library with 6 fields: the 3 header fields and the 3 fields of its single type
        ' sub-section.
        SetupLibrary()
        ' Adds texture with 80 fields: 3 header fields, 23 sub-sections of ID, Size and Value, and
        ' texelformat and ef with 4 fields each. That gives 3 + 69 + 8 = 80, spread over 25
        ' sub-section keys.
        SetupTexture()
        ' Adds textureimageblock with 9 fields: 3 header fields plus typename and size with 3
        ' each. The byte payload is described by the separate textureimageblockdata section added
        ' next, and nothing in the table links the two entries.
        SetupTextureImageBlock()
        ' Adds textureimageblockdata with 4 section-level fields and no sub-section calls.
        SetupTextureImageBlockData()
        ' Adds datablock with 16 fields: 3 header fields, 3 each for streamcount, size and
        ' elementcount, and 4 for ef.
        SetupDataBlock()
        ' Adds datablockstream with 15 fields: 3 header fields and four sub-sections of 3 fields
        ' each.
        SetupDataBlockStream()
        ' Adds datablockdata, which repeats the four-field layout of textureimageblockdata under
        ' its own key, including the field names Size and Empty.
        SetupDataBlockData()
        ' Adds cubemaptexture with the same 80 fields as texture, in the same order. Only the
        ' custom heading flag of its sub-section fields differs.
        SetupCubeMapTexture()
        ' Adds shaderinstance with 20 fields: 3 header fields, 4 each for the shadergroup and ef
        ' sub-sections, and 3 each for parametercount, parametersavedcount and rendersortpriority.
        SetupShaderInstance()
        SetupShaderInput()
        ' Adds the top-level shadergroup section. shaderinstance already holds a sub-section with
        ' this name, but that one sits in shaderinstance's sub-heading collection and this one in
        ' m_colSections, so both registrations succeed.
        SetupShaderGroup()
        ' Adds shaderinputdefinition with the four section-level fields ID, Large Size, Size and a
        ' Value sized by Size.
        SetupShaderInputDefinition()
        ' From here to the end of the list, each call adds one section with exactly four
        ' section-level fields and no sub-sections. The sections differ only in key and in which
        ' field sizes the Value.
        SetupSegmentSet()
        SetupRenderDataSource()
        SetupRenderIndexSource()
        ' Adds indexsourcedata, one of the four sections whose Value is sized by Large Size. The
        ' others are shaderinput, transform and boundingbox.
        SetupIndexSourceData()
        SetupRenderStream()
        SetupRootNode()
        ' Adds transform, whose Value, like that of indexsourcedata and boundingbox, takes its
        ' length from Large Size.
        SetupTransform()
        SetupBoundingBox()
        SetupNode()
        SetupRenderNode()
        SetupRenderStreamInstance()
        ' Adds the 25th section. If m_colSections was empty before SetupFormat ran, it now holds
        ' 25 entries, in the order of these calls.
        SetupRenderInstanceSource()

        ' True is returned regardless of what the individual Setup calls return. None of their
        ' results are checked.
        Return True
    End Function

    ''' <summary>
    ''' The section header is ID, Large Size and Size, 4 bytes each, 12 bytes in all. Each
    ''' sub-section has a 4-byte ID and a 4-byte Size, followed by a string Value whose length is
    ''' that Size. A "creator" entry with Size 6 therefore spans 4 + 4 + 6 = 14 bytes.
    ''' </summary>
    Public Function SetupPSSGDatabase()

        '--- Main Section "PSSGDatabase"
        AddFormatItem("pssgdatabase", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Header fields are registered before any sub-section call, because the sub-section branch
        ' of AddFormatItem only looks the section up and never creates it.
        AddFormatItem("pssgdatabase", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Third header field, completing the 12-byte header. pssgdatabase registers no
        ' section-level Value, so no field at this level names this Size as its length source.
        ' Each sub-section below has its own Size.
        AddFormatItem("pssgdatabase", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' Each sub-section's Value reads its length from "Size", which is registered just before
        ' it. Renaming that field without also changing the Value's size source breaks the
        ' reference.
        AddFormatItem("pssgdatabase", "creator", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' This Size goes into creator's own Values, not into the section's, so it does not collide
        ' with the header field of the same name.
        AddFormatItem("pssgdatabase", "creator", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Passing the text "Size" instead of a number sends AddFormatItem down its reference
        ' branch, which sets DataSize to -1 and UseSizeFromDataValue to "Size". A creator Size of
        ' 10 would mean 10 bytes of text and a 4 + 4 + 10 = 18-byte entry.
        AddFormatItem("pssgdatabase", "creator", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' The first call naming creationmachine creates that sub-section. The next two calls find
        ' it through Contains and add to the same object.
        AddFormatItem("pssgdatabase", "creationmachine", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Registered before the Value of this sub-section, so the Value's size reference names a
        ' field that already exists in creationmachine's Values.
        AddFormatItem("pssgdatabase", "creationmachine", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("pssgdatabase", "creationmachine", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' creationdate has the same three fields. Its output type is string, so this table
        ' describes it as text of Size bytes, not as a fixed-width number.
        AddFormatItem("pssgdatabase", "creationdate", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                     clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("pssgdatabase", "creationdate", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                     clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With a Size of 20, this Value would span 20 bytes and the creationdate entry 4 + 4 + 20
        ' = 28 bytes.
        AddFormatItem("pssgdatabase", "creationdate", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                     clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' scale is registered with a string Value, not a 4-byte integer, so its length varies with
        ' its own Size, just like the text entries above.
        AddFormatItem("pssgdatabase", "scale", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("pssgdatabase", "scale", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("pssgdatabase", "scale", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' up is the last sub-section. pssgdatabase's sub-headings now hold creator,
        ' creationmachine, creationdate, scale and up, in that order.
        AddFormatItem("pssgdatabase", "up", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("pssgdatabase", "up", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("pssgdatabase", "up", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")


        ' Returns once all 18 fields are in. SetupPSSGDatabase is Public, so a direct call after
        ' SetupFormat throws at its first header field, because the key "ID" already exists in
        ' that section's Values.
        Return True
    End Function

    ''' <summary>
    ''' Same shape as the database section: a 12-byte header, then the single sub-section "type"
    ''' with ID, Size and a string Value sized by Size.
    ''' </summary>
    Public Function SetupLibrary()

        '--- Main Section "Library"    
        AddFormatItem("library", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' "Large Size" and "Size" are different keys. Keys ignore case but not spaces or extra
        ' words, so these two never clash.
        AddFormatItem("library", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("library", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' The lookup of "library" in the sub-section branch succeeds only because the three header
        ' calls above have already created the section.
        AddFormatItem("library", "type", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("library", "type", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' The type Value has no fixed length. With a Size of 8, the type sub-section spans 4 + 4 +
        ' 8 = 16 bytes.
        AddFormatItem("library", "type", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' Like SetupPSSGDatabase, this method is Public. A second call on a table that already
        ' holds library throws at its first header field.
        Return True

    End Function

    ''' <summary>
    ''' The 12-byte section header comes first. Most sub-sections then carry a 4-byte ID, a 4-byte
    ''' Size and a fixed 4-byte integer Value, 12 bytes each. For example, width, height and depth
    ''' together take 36 bytes. texelformat and ef differ: they also have a Large Size and a string
    ''' Value sized by Size.
    ''' </summary>
    Public Function SetupTexture()
        '<textureheader>
        '	<tag id="22927" size="92">
        '		<width />
        '		<height />
        '		<depth />
        '		<texelformat id="10073" size="12" cvalue="0x0000000a0000000200000003" />
        '		<transient />
        '		<wraps />
        '		<wrapt />
        '		<wrapr />
        '		<minfilter />
        '		<magfilter />
        '		<automipmap />
        '		<numbermipmaplevels />
        '		<msaatype />
        '		<gammaremapr />
        '		<gammaremapg />
        '		<gammaremapb />
        '		<gammaremapa />
        '		<enablecompare />
        '		<maxanisotropy />
        '		<lodbias />
        '		<enablevertextexture />
        '		<bordercolor />
        '		<imageblockcount />
        '		<mipzeroabsent />
        '		<ef id="0" size="11" cvalue="AAAAAAAAAAA=" />
        '	</tag>
        '</textureheader>

        AddFormatItem("texture", "", "Texture Section ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
               clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "Texture Section Identification.")
        ' The description text of the header ID is also passed for Large Size and Size, so all
        ' three header rows show the same description.
        AddFormatItem("texture", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
               clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "Texture Section Identification.")
        ' Completes the 12-byte texture header. The first header field's key is "Texture Section
        ' ID", not "ID" as in most sections, so a lookup of the header ID by name has to use that
        ' key for texture and cubemaptexture.
        AddFormatItem("texture", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
               clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "Texture Section Identification.")

        ' width is the first fixed-size sub-section. Its Value gets a number as the size argument,
        ' so DataSize becomes 4 and no size source name is stored.
        AddFormatItem("texture", "width", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "width", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' A fixed 4-byte Value means the width entry is 4 + 4 + 4 = 12 bytes, by the sizes
        ' registered here, and its Size field is not named as a length source.
        AddFormatItem("texture", "width", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "height", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "height", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' height repeats the width calls field for field. Each sub-section needs all three of its
        ' own calls, because AddFormatItem never fills in missing fields.
        AddFormatItem("texture", "height", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "depth", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "depth", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "depth", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")


        ' Unlike the neighbouring fixed-size entries, texelformat has four fields. Its Value
        ' length comes from "Size", not from "Large Size".
        AddFormatItem("texture", "texelformat", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' This Large Size sits between ID and Size. Within texelformat, Size is therefore the
        ' third 4-byte field rather than the second, as it is in width.
        AddFormatItem("texture", "texelformat", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "texelformat", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 12, as in the example tag above, the Value spans 12 bytes and texelformat as a
        ' whole spans 4 + 4 + 4 + 12 = 24 bytes.
        AddFormatItem("texture", "texelformat", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' Back to the three-field shape of ID, Size and a fixed 4-byte integer Value, which all
        ' entries from here up to ef share.
        AddFormatItem("texture", "transient", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "transient", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "transient", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")


        ' Every sub-section from transient to mipzeroabsent uses the same three calls. Adding a
        ' new one means copying all three, and leaving one out leaves that field absent from the
        ' sub-section's Values.
        AddFormatItem("texture", "wraps", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "wraps", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "wraps", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "wrapt", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "wrapt", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "wrapt", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "wrapr", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "wrapr", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "wrapr", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' minfilter and magfilter are registered separately under their own keys. Each gets its
        ' own sub-section object with its own three-field Values.
        AddFormatItem("texture", "minfilter", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "minfilter", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "minfilter", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "magfilter", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "magfilter", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "magfilter", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "automipmap", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "automipmap", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "automipmap", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' The key numbermipmaplevels is stored exactly as written. Lookups on the sub-heading
        ' collection ignore case, so "NumberMipMapLevels" finds the same entry.
        AddFormatItem("texture", "numbermipmaplevels", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "numbermipmaplevels", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "numbermipmaplevels", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "msaatype", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "msaatype", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "msaatype", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' The four gammaremap entries differ only in their last letter. A repeated letter would
        ' reuse the existing sub-section through Contains and then throw when its ID field is
        ' added a second time.
        AddFormatItem("texture", "gammaremapr", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapr", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapr", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "gammaremapg", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapg", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapg", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "gammaremapb", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapb", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapb", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "gammaremapa", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapa", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "gammaremapa", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "enablecompare", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "enablecompare", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "enablecompare", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' maxanisotropy, like its neighbours, has a 4-byte integer Value. A wider field would need
        ' a different number as the fourth argument.
        AddFormatItem("texture", "maxanisotropy", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "maxanisotropy", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "maxanisotropy", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "lodbias", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "lodbias", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "lodbias", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "enablevertextexture", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "enablevertextexture", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "enablevertextexture", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' bordercolor is registered with one 4-byte integer Value, the same size as the
        ' single-number entries around it.
        AddFormatItem("texture", "bordercolor", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "bordercolor", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "bordercolor", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' imageblockcount is an integer field like the others. Its value is not used anywhere in
        ' this table to size another field, and only fields named Size or Large Size are.
        AddFormatItem("texture", "imageblockcount", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "imageblockcount", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "imageblockcount", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("texture", "mipzeroabsent", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "mipzeroabsent", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' mipzeroabsent is the last fixed-size entry. By the sizes registered here, the 23
        ' three-field entries of this method take 23 * 12 = 276 bytes.
        AddFormatItem("texture", "mipzeroabsent", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' ef is the only texture sub-section that passes True for the custom heading flag. All
        ' four of its fields carry that flag.
        AddFormatItem("texture", "ef", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' ef has a Large Size as well, so ef and texelformat are the only four-field sub-sections
        ' in texture.
        AddFormatItem("texture", "ef", "Large Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("texture", "ef", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 11, as in the example tag above, ef spans 4 + 4 + 4 + 11 = 23 bytes.
        AddFormatItem("texture", "ef", "Value", "Size", True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")


        ' Returns after 80 fields. texture's sub-headings now hold 25 entries, kept in the order
        ' registered above.
        Return True
    End Function
    ''' <summary>
    ''' Registers typename, a string sized by Size, and size, a fixed 4-byte integer. No "data"
    ''' sub-section is added here. SetupTextureImageBlockData registers "textureimageblockdata" as a
    ''' separate top-level section.
    ''' </summary>
    Private Function SetupTextureImageBlock()
        '	<textureimageblock>
        '		<typename size="21" cvalue="-1073741824--786448" />
        '		<size />
        '		<data />
        '	</textureimageblock>

        AddFormatItem("textureimageblock", "", "Section ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Large Size is the second header field here, as in most sections, so the header is the
        ' usual 12 bytes.
        AddFormatItem("textureimageblock", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("textureimageblock", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' typename is a sub-section, so this call depends on the header calls above having already
        ' created textureimageblock.
        AddFormatItem("textureimageblock", "typename", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("textureimageblock", "typename", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' The text length comes from typename's own Size. With Size 21, as in the example above,
        ' the entry spans 4 + 4 + 21 = 29 bytes.
        AddFormatItem("textureimageblock", "typename", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' The sub-section key "size" goes into the sub-heading collection, while the field key
        ' "Size" goes into Values. Even though keys ignore case, the two never meet.
        AddFormatItem("textureimageblock", "size", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("textureimageblock", "size", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Unlike typename, this Value has a fixed 4 bytes, so the size entry spans 4 + 4 + 4 = 12
        ' bytes.
        AddFormatItem("textureimageblock", "size", "Value", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Returns after 9 fields. No data sub-section is registered here.
        Return True
    End Function
    ''' <summary>
    ''' Four section-level fields with no sub-sections. The second field is named "Size" but typed
    ''' as the large size, and the third, "Empty", is typed as the plain size and shown as bytes.
    ''' The Value is sized by the field named "Size", because the lookup goes by name and not by
    ''' type. With Size 1024, the entry is 4 + 4 + 4 + 1024 = 1036 bytes.
    ''' </summary>
    Private Function SetupTextureImageBlockData()
        '		<data size="0x0000012a0000f5c0" />


        AddFormatItem("textureimageblockdata", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' This Name "Size" is the one the Value below refers to, even though its data type is the
        ' large-size type. The reference goes by name only.
        AddFormatItem("textureimageblockdata", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Shown as raw bytes, unlike the other size-typed fields in the table, which show as
        ' integers, with datablockdata's Empty as the one exception.
        AddFormatItem("textureimageblockdata", "", "Empty", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Bytes, "")
        ' The Value is shown as raw bytes, not as a string or an integer.
        AddFormatItem("textureimageblockdata", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Bytes, "")
        ' Returns after 4 section-level fields and no sub-section calls.
        Return True
    End Function

    ''' <summary>
    ''' The 12-byte header comes first, then the streamcount, size and elementcount sub-sections.
    ''' Each has ID, Size and a string Value sized by Size. ef adds Large Size and uses the custom
    ''' heading flag on all four fields.
    ''' </summary>
    Private Function SetupDataBlock()
        '<datablock size="17558" streamcount="2">
        '	<stream size="42" datatype="0" rendertype="17" stride="12" offset="TexCoord0" />
        '	<stream size="42" datatype="0" rendertype="17" stride="16" offset="Colour" />
        '	<data />
        '</datablock>
        AddFormatItem("datablock", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Standard second header field. The datablock header is ID, Large Size and Size, 12 bytes
        ' in total.
        AddFormatItem("datablock", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablock", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' streamcount is registered with a string Value sized by its Size, not with a fixed 4-byte
        ' integer as the texture entries are.
        AddFormatItem("datablock", "streamcount", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablock", "streamcount", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 2, the streamcount entry spans 4 + 4 + 2 = 10 bytes.
        AddFormatItem("datablock", "streamcount", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' This "size" is a sub-section name passed to the sub-heading collection. The header field
        ' "Size" goes to Values.
        AddFormatItem("datablock", "size", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' This Size belongs to the size sub-section's own Values. It is separate from the header
        ' Size in the section's Values and from the sub-section key "size" in the sub-headings.
        AddFormatItem("datablock", "size", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablock", "size", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' elementcount follows the same string pattern as streamcount. It needs the section to
        ' exist but not any earlier sub-section.
        AddFormatItem("datablock", "elementcount", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablock", "elementcount", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablock", "elementcount", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' ef passes True for the custom heading flag, as in texture. Every other datablock field
        ' passes False.
        AddFormatItem("datablock", "ef", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablock", "ef", "Large Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablock", "ef", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 8, ef spans 4 + 4 + 4 + 8 = 20 bytes.
        AddFormatItem("datablock", "ef", "Value", "Size", True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")


        ' Returns after 16 fields. The stream and data parts of a datablock are described by the
        ' separately keyed datablockstream and datablockdata sections.
        Return True
    End Function

    ''' <summary>
    ''' Four sub-sections with the same three-field shape: ID, Size and a string Value sized by
    ''' Size. None has a Large Size field.
    ''' </summary>
    Private Function SetupDataBlockStream() As Boolean
        '<datablockstream>
        '	<datatype size="6" cvalue="0x6176726573752000" />
        '	<rendertype />
        '	<stride />
        '	<offset size="6" cvalue="0x6174616420726f66" />
        '</datablockstream>

        AddFormatItem("datablockstream", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Standard Large Size header field. It is the only Large Size in datablockstream, because
        ' none of its sub-sections registers one.
        AddFormatItem("datablockstream", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablockstream", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' datatype is the first of four three-field sub-sections, each 8 bytes plus its own Size.
        AddFormatItem("datablockstream", "datatype", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                  clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablockstream", "datatype", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                  clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 6, as in the example above, datatype spans 4 + 4 + 6 = 14 bytes.
        AddFormatItem("datablockstream", "datatype", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                  clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' rendertype is registered with a string Value sized by Size, even though the datablock
        ' example above shows it as a number.
        AddFormatItem("datablockstream", "rendertype", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablockstream", "rendertype", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablockstream", "rendertype", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        AddFormatItem("datablockstream", "stride", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablockstream", "stride", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' stride also uses a string Value sized by Size, so its length comes from the data rather
        ' than being fixed at 4 bytes.
        AddFormatItem("datablockstream", "stride", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        AddFormatItem("datablockstream", "offset", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("datablockstream", "offset", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 6, offset spans 14 bytes. Four entries of Size 6 would take 4 * 14 = 56 bytes.
        AddFormatItem("datablockstream", "offset", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' Declared As Boolean and returns True. SetupFormat does not look at the result.
        Return True
    End Function
    ''' <summary>
    ''' Same four-field layout as textureimageblockdata. "Size" carries the large-size type, "Empty"
    ''' carries the plain size type shown as bytes, and the byte Value is sized by "Size".
    ''' </summary>
    Private Function SetupDataBlockData()

        ' Same section-level ID as the other data sections. There are no sub-sections, so
        ' everything here goes into the section's Values.
        AddFormatItem("datablockdata", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
         clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Named Size but typed as the large size. With Size 2048, the Value below spans 2048 bytes
        ' and the entry 4 + 4 + 4 + 2048 = 2060 bytes.
        AddFormatItem("datablockdata", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
         clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Typed as the plain data size but shown as bytes, matching the Empty field of
        ' textureimageblockdata.
        AddFormatItem("datablockdata", "", "Empty", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
         clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Bytes, "")
        ' Raw bytes again. Renaming the Size field above without changing this argument would
        ' leave the Value naming a field that is no longer in Values.
        AddFormatItem("datablockdata", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Bytes, "")
        ' Returns after 4 fields.
        Return True
    End Function
    ''' <summary>
    ''' The sub-section list matches SetupTexture field for field. The difference is that every
    ''' sub-section field here passes True for the custom heading flag, while the header fields pass
    ''' False. The two lists are kept separately, so a change to one is not reflected in the other.
    ''' </summary>
    Private Function SetupCubeMapTexture()

        ' Uses the same header names and description text as texture, so the header rows of the
        ' two sections read alike.
        AddFormatItem("cubemaptexture", "", "Texture Section ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "Texture Section Identification.")
        AddFormatItem("cubemaptexture", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "Texture Section Identification.")
        AddFormatItem("cubemaptexture", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "Texture Section Identification.")

        ' From here to the end of this method, every sub-section field passes True for the custom
        ' heading flag, whereas in texture only ef does.
        AddFormatItem("cubemaptexture", "width", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "width", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "width", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "height", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "height", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "height", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "depth", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "depth", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "depth", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")


        ' texelformat has Large Size here too, so its Size is again the third field.
        AddFormatItem("cubemaptexture", "texelformat", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "texelformat", "Large Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "texelformat", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Sized by this sub-section's own Size, as in texture. With Size 12 the entry is 24 bytes.
        AddFormatItem("cubemaptexture", "texelformat", "Value", "Size", True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        AddFormatItem("cubemaptexture", "transient", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "transient", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "transient", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")


        ' wraps and the wrap entries that follow are three-field integer entries, 12 bytes each by
        ' the sizes registered here.
        AddFormatItem("cubemaptexture", "wraps", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "wraps", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "wraps", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "wrapt", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "wrapt", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "wrapt", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "wrapr", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "wrapr", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "wrapr", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "minfilter", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "minfilter", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "minfilter", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "magfilter", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "magfilter", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "magfilter", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "automipmap", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "automipmap", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "automipmap", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "numbermipmaplevels", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "numbermipmaplevels", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "numbermipmaplevels", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "msaatype", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "msaatype", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "msaatype", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' The gammaremap keys repeat texture's, which is allowed because each section keeps its
        ' own sub-heading collection.
        AddFormatItem("cubemaptexture", "gammaremapr", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapr", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapr", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "gammaremapg", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapg", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapg", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "gammaremapb", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapb", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapb", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "gammaremapa", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapa", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "gammaremapa", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "enablecompare", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "enablecompare", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "enablecompare", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "maxanisotropy", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "maxanisotropy", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "maxanisotropy", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "lodbias", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "lodbias", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "lodbias", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "enablevertextexture", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "enablevertextexture", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "enablevertextexture", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "bordercolor", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "bordercolor", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "bordercolor", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' imageblockcount is a fixed 4-byte integer here as in texture, so the two sections agree
        ' on this entry's size.
        AddFormatItem("cubemaptexture", "imageblockcount", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "imageblockcount", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "imageblockcount", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        AddFormatItem("cubemaptexture", "mipzeroabsent", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "mipzeroabsent", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "mipzeroabsent", "Value", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' ef closes the list with four fields, all flagged True like the rest of this method's
        ' sub-section fields.
        AddFormatItem("cubemaptexture", "ef", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "ef", "Large Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("cubemaptexture", "ef", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 11, this ef spans 4 + 4 + 4 + 11 = 23 bytes, the same as in texture.
        AddFormatItem("cubemaptexture", "ef", "Value", "Size", True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")


        ' Returns after 80 fields. Sub-section names can repeat texture's because sub-section keys
        ' only need to be unique within one section.
        Return True
    End Function
    ''' <summary>
    ''' shadergroup is the only sub-section here with a Large Size field. Every Value in this
    ''' section is a string sized by "Size". The ef fields pass True for the custom heading flag.
    ''' </summary>
    Private Function SetupShaderInstance()

        '<shaderinstance>
        '	<shadergroup size="Tint" cvalue="Tint" />
        '	<parametercount />
        '	<parametersavedcount />
        '	<rendersortpriority size="2" cvalue="0" />
        '	<ef id="0" size="8" cvalue="AAAAAAAAAAAAAAAAAAA=" />
        '</shaderinstance>

        AddFormatItem("shaderinstance", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Standard Large Size header field. shaderinstance has another Large Size inside its
        ' shadergroup sub-section.
        AddFormatItem("shaderinstance", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' This sub-section shares its name with the top-level shadergroup section, but it is
        ' stored in shaderinstance's sub-headings, so the two never collide.
        AddFormatItem("shaderinstance", "shadergroup", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With this Large Size before Size, shadergroup's Size is the third 4-byte field, unlike
        ' the three-field entries below.
        AddFormatItem("shaderinstance", "shadergroup", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                  clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "shadergroup", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 5, the Value spans 5 bytes and the shadergroup entry 4 + 4 + 4 + 5 = 17 bytes.
        AddFormatItem("shaderinstance", "shadergroup", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' parametercount is registered with a string Value sized by Size, not a fixed integer.
        AddFormatItem("shaderinstance", "parametercount", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                  clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "parametercount", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                  clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "parametercount", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                  clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' parametersavedcount has the same three-field string shape as parametercount.
        AddFormatItem("shaderinstance", "parametersavedcount", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "parametersavedcount", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "parametersavedcount", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
                clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' With Size 2, as in the example tag, rendersortpriority spans 4 + 4 + 2 = 10 bytes.
        AddFormatItem("shaderinstance", "rendersortpriority", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "rendersortpriority", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "rendersortpriority", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' ef is the only sub-section in this method that passes True for the custom heading flag.
        AddFormatItem("shaderinstance", "ef", "ID", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "ef", "Large Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
               clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinstance", "ef", "Size", 4, True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
              clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 8, ef spans 4 + 4 + 4 + 8 = 20 bytes.
        AddFormatItem("shaderinstance", "ef", "Value", "Size", True, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_Value, _
              clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_String, "")

        ' Returns after 20 fields.
        Return True
    End Function

    ''' <summary>
    ''' No sub-sections. The Value is typed as a data size, shown as an integer, and its length
    ''' comes from "Large Size" rather than "Size".
    ''' </summary>
    Private Function SetupShaderInput()
        '<shaderinput>
        '	<ef id="0" size="183" cvalue="AAAAtwAA...."/>
        '</shaderinput>

        AddFormatItem("shaderinput", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
         clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' This Large Size is the field the Value below names as its length source. With a Large
        ' Size of 200, that Value spans 200 bytes and the section's fields total 12 + 200 = 212
        ' bytes.
        AddFormatItem("shaderinput", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                     clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Registered like every other header Size. Because of the key, the Value below would pick
        ' this field only if it passed "Size" instead of "Large Size".
        AddFormatItem("shaderinput", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' The size source here is "Large Size", the field registered second in this section.
        AddFormatItem("shaderinput", "", "Value", "Large Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                              clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' Returns after 4 fields.
        Return True
    End Function

    ''' <summary>
    ''' The header and a Value are registered at section level only. The Value length comes from
    ''' "Size", and it is typed as a data size shown as an integer.
    ''' </summary>
    Private Function SetupShaderGroup() As Boolean

        'ShaderGroup size=102
        '	name size=6 FROMFILE
        '	
        'ShaderGroup section="ShaderGroup"
        '	<shadergroup >
        '		<name size="5" cvalue="Tint" />
        '		<inputdefinition size="Tint" />
        '	</shadergroup>

        AddFormatItem("shadergroup", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                     clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Standard Large Size header field. The Value below does not name it.
        AddFormatItem("shadergroup", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shadergroup", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                     clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 102, as in the note above, this Value spans 102 bytes and the section's fields
        ' total 12 + 102 = 114 bytes. The Value is typed as a data size and shown as an integer.
        AddFormatItem("shadergroup", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                              clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' Returns after 4 fields and no sub-sections. The name and inputdefinition children in the
        ' note above are not registered here.
        Return True
    End Function
    ''' <summary>
    ''' Same four-field shape as shadergroup: ID, Large Size, Size, and a Value sized by "Size".
    ''' </summary>
    Private Function SetupShaderInputDefinition() As Boolean

        ' First of four section-level fields. The ID comes first here too, so the field order
        ' matches shadergroup.
        AddFormatItem("shaderinputdefinition", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinputdefinition", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("shaderinputdefinition", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 16, this Value spans 16 bytes and the section 12 + 16 = 28 bytes, by the sizes
        ' registered here.
        AddFormatItem("shaderinputdefinition", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

        ' Returns after 4 fields.
        Return True

    End Function
    ''' <summary>
    ''' Same four-field shape as shadergroup, with the Value sized by "Size".
    ''' </summary>
    Private Function SetupSegmentSet() As Boolean

        ' segmentset uses the same four calls as shaderinputdefinition, changing only the section
        ' key.
        AddFormatItem("segmentset", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("segmentset", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("segmentset", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 40, this Value spans 40 bytes and the section 12 + 40 = 52 bytes.
        AddFormatItem("segmentset", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Returns after 4 fields.
        Return True
    End Function

    ''' <summary>
    ''' This and the following Setup methods register the same four section-level fields and no
    ''' sub-sections. The Value is sized by "Size", except in indexsourcedata, transform and
    ''' boundingbox, where it is sized by "Large Size".
    ''' </summary>
    Private Function SetupRenderDataSource() As Boolean

        '-- This is the mesh type component of the model!
        AddFormatItem("renderdatasource", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' Standard Large Size header field. renderdatasource's Value is sized by Size, not by this
        ' field.
        AddFormatItem("renderdatasource", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderdatasource", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 32, this Value spans 32 bytes, making the registered fields 12 + 32 = 44
        ' bytes.
        AddFormatItem("renderdatasource", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' Registers renderindexsource with ID, Large Size, Size and a Value sized by Size, the same
    ''' four calls as renderdatasource under a different key.
    ''' </summary>
    Private Function SetupRenderIndexSource() As Boolean

        AddFormatItem("renderindexsource", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderindexsource", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderindexsource", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderindexsource", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' With Large Size 300 and Size 4, this section's Value spans 300 bytes. Size plays no part in
    ''' the Value's length here.
    ''' </summary>
    Private Function SetupIndexSourceData() As Boolean

        AddFormatItem("indexsourcedata", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("indexsourcedata", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("indexsourcedata", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' The Value length comes from "Large Size" here, unlike the neighbouring render sections.
        AddFormatItem("indexsourcedata", "", "Value", "Large Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' renderstream's Value is sized by Size. With Size 24 it spans 24 bytes.
    ''' </summary>
    Private Function SetupRenderStream() As Boolean

        AddFormatItem("renderstream", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderstream", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                           clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderstream", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderstream", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' The rootnode key is one lower-case word. Section lookups ignore case, so "RootNode" finds
    ''' this entry too.
    ''' </summary>
    Private Function SetupRootNode() As Boolean

        AddFormatItem("rootnode", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("rootnode", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("rootnode", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("rootnode", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                       clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' With Large Size 64, transform's Value spans 64 bytes, whatever the Size field holds.
    ''' </summary>
    Private Function SetupTransform() As Boolean

        AddFormatItem("transform", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("transform", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                            clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("transform", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                             clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' The Value length comes from "Large Size", as in indexsourcedata.
        AddFormatItem("transform", "", "Value", "Large Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                       clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' boundingbox is one of exactly four sections whose Value names Large Size, together with
    ''' shaderinput, indexsourcedata and transform. Every sub-section Value in the table names Size.
    ''' </summary>
    Private Function SetupBoundingBox() As Boolean

        AddFormatItem("boundingbox", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("boundingbox", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                         clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("boundingbox", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' The Value length comes from "Large Size", as in transform.
        AddFormatItem("boundingbox", "", "Value", "Large Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                        clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' node and rendernode are different keys. Contains matches whole keys, so a lookup of one
    ''' never returns the other.
    ''' </summary>
    Private Function SetupNode() As Boolean

        AddFormatItem("node", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("node", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                         clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("node", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                          clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        ' With Size 16, node's Value spans 16 bytes.
        AddFormatItem("node", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                       clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

    End Function
    ''' <summary>
    ''' rendernode registers the standard four fields. Its Value is sized by Size, as in node.
    ''' </summary>
    Private Function SetupRenderNode() As Boolean

        AddFormatItem("rendernode", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                       clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("rendernode", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("rendernode", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                       clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("rendernode", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
    End Function
    ''' <summary>
    ''' renderstreaminstance follows the same four-call pattern. The Value length comes from Size.
    ''' </summary>
    Private Function SetupRenderStreamInstance() As Boolean
        AddFormatItem("renderstreaminstance", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderstreaminstance", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                     clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderstreaminstance", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                      clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderstreaminstance", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")


    End Function
    ''' <summary>
    ''' Last section that SetupFormat registers. After it, no further AddFormatItem calls are made
    ''' by this class.
    ''' </summary>
    Private Function SetupRenderInstanceSource() As Boolean
        AddFormatItem("renderinstancesource", "", "ID", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_ID, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderinstancesource", "", "Large Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_LargeDataSize, _
                   clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderinstancesource", "", "Size", 4, False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                    clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")
        AddFormatItem("renderinstancesource", "", "Value", "Size", False, clsPSSGFile.clsDataStructure.enmDataTypes.eDT_DataSize, _
                                 clsPSSGFile.clsDataStructure.enmOutputTypes.eOT_Integer, "")

    End Function

    ''' <summary>
    ''' Registers one field of the layout table. An empty p_strSubSection puts the field in the
    ''' section's own Values. Otherwise the field goes under the named sub-section, which is created
    ''' on first use. p_objByteSize is either a fixed byte count or the Name of another field whose
    ''' value gives the length. Fields of one section or sub-section are kept in call order. Each
    ''' Setup method therefore lists them in the order they are meant to be read.
    ''' </summary>
    Private Function AddFormatItem(ByVal p_strSection As String, _
                                   ByVal p_strSubSection As String, _
                                   ByVal p_strName As String, _
                                   ByVal p_objByteSize As Object, _
                                   ByVal p_blnCustomHeading As Boolean, _
                                   ByVal p_enmDataType As clsPSSGFile.clsDataStructure.enmDataTypes, _
                                   ByVal p_enmOutputType As clsPSSGFile.clsDataStructure.enmOutputTypes, _
                                   ByVal p_strDescription As String)

        ' Set either from m_colSections or to a new object, depending on whether the section key
        ' already exists.
        Dim objSection As clsPSSGFile.clsDataStructure
        ' Used only on the sub-section path, where it holds either the existing sub-section or a
        ' newly created one.
        Dim objSubSection As clsPSSGFile.clsDataStructure
        ' A new object on every call, so no two fields share a parameter object, even when the
        ' same field name appears in many sections.
        Dim objParameter As New clsPSSGFile.clsDataStructure

        ' These settings are copied from the arguments as given. Nothing here checks that the data
        ' type, output type and size fit together.
        With objParameter
            .DataType = p_enmDataType
            .Description = p_strDescription
            .Name = p_strName
            .OutputType = p_enmOutputType
            ' Stored per field, so ef and cubemaptexture sub-section fields carry True while the
            ' other fields carry False.
            .CustomHeading = p_blnCustomHeading
            ' IsNumeric accepts numbers and also numeric strings. A size source given as "4" would
            ' become a fixed 4-byte field rather than a reference. Field names used as size
            ' sources must not look like numbers. CInt rounds a fractional size to the nearest
            ' even integer, so 4.5 becomes 4.
            If IsNumeric(p_objByteSize) = True Then
                ' On this branch UseSizeFromDataValue is never assigned, so the field keeps
                ' whatever value a new clsDataStructure starts with.
                .DataSize = CInt(p_objByteSize)
            Else
                ' -1 marks a length that is not fixed and must come from the value of the field
                ' named in UseSizeFromDataValue. Every call here names either "Size" or "Large
                ' Size", and that field is always added to the same section or sub-section before
                ' the Value field.
                .DataSize = -1
                ' CStr keeps the name text as passed, including the space in "Large Size". It has
                ' to match the Name of the field registered earlier in the same Values.
                .UseSizeFromDataValue = CStr(p_objByteSize)
            End If
        End With

        ' An empty string selects the section level. On the first call for a section, the section
        ' object is created and stored under its own name.
        If p_strSubSection = "" Then

            ' Contains tests for the key without raising, unlike Item. That is why the section
            ' path checks first and creates the section only when it is absent.
            If m_colSections.Contains(p_strSection) = True Then
                objSection = m_colSections.Item(p_strSection)
            Else
                objSection = New clsPSSGFile.clsDataStructure
                ' The Name is set to the same text as the key, so the stored object and its key
                ' always agree.
                objSection.Name = p_strSection
                ' The key is the section name exactly as passed. All sections here use lower-case
                ' names, but lookups ignore case anyway.
                m_colSections.Add(objSection, p_strSection)
            End If
            With objSection
                ' The field Name is the collection key. A second field with the same name in one
                ' section raises an ArgumentException. Keys compare without regard to case, so
                ' "Size" and "size" in the same Values would also collide.
                .Values.Add(objParameter, objParameter.Name)
            End With

        Else

            ' Item raises an ArgumentException when no section has this key yet. So a section must
            ' get at least one field with an empty sub-section name before any sub-section call
            ' for it. Every Setup method here starts with its header fields for that reason, and
            ' moving a sub-section call above them breaks setup.
            objSection = m_colSections.Item(p_strSection)
            ' Checking first keeps the first call for a sub-section from throwing and lets every
            ' later call for it add to the same object.
            If objSection.GetSubHeadingsCollection.Contains(p_strSubSection) = True Then
                objSubSection = objSection.GetSubHeadingsCollection.Item(p_strSubSection)
            Else
                objSubSection = New clsPSSGFile.clsDataStructure
                ' The sub-section's Name matches its key, as sections do, so the name found on the
                ' object equals the key used to find it.
                objSubSection.Name = p_strSubSection
                ' Sub-sections are keyed by their own name, so a second call for the same
                ' sub-section adds to the existing object instead of creating another.
                objSection.GetSubHeadingsCollection.Add(objSubSection, p_strSubSection)
            End If
            With objSubSection
                ' Same rule as for section fields. Field names must be unique within a
                ' sub-section, and a repeat raises an ArgumentException.
                .Values.Add(objParameter, objParameter.Name)
            End With
        End If

        ' Always True. Failures such as a duplicate key or a missing section surface as exceptions
        ' rather than as a False result.
        Return True
    End Function

    ''' <summary>
    ''' The setter replaces the table reference. Later AddFormatItem calls write into the new
    ''' collection, and anyone still holding the old one no longer sees additions.
    ''' </summary>
    Public Property Sections() As Collection
        Get
            ' Returns the live table. Removing an entry through this reference, for example
            ' "texture", makes the next texture sub-section call raise an ArgumentException at
            ' Item.
            Return m_colSections
        End Get
        Set(ByVal value As Collection)
            ' Assigning Nothing leaves no table. The next AddFormatItem then fails at Contains or
            ' Item with a NullReferenceException.
            m_colSections = value
        End Set
    End Property
End Class
