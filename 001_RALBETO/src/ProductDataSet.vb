Option Explicit On
Option Strict On

Partial Public Class ProductDataSet
    Inherits DataSet

    Partial Public Class ProductDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Builds the product table's schema in one pass: 71 columns in a fixed order, each with
        ''' its ADO.NET constraints and its generator metadata, then the primary key and the
        ''' table-level metadata. It must run only once per table instance. A second call creates a
        ''' new "ProductID" column, and Columns.Add throws DuplicateNameException because that name
        ''' is already in the collection, leaving the table half-built. Only the DataColumn
        ''' properties set here are enforced by the DataTable itself: AllowDBNull, MaxLength,
        ''' Unique, AutoIncrement, DefaultValue and PrimaryKey. Every ExtendedProperties entry is a
        ''' plain key/value pair that the table stores but never acts on.
        ''' </summary>
        Public Sub InitClass()
            ' The empty expression means the column is stored, not computed. MappingType.Element
            ' makes WriteXml write it as a child element of each row.
            columnProductID = New DataColumn("ProductID", GetType(Integer), "", MappingType.Element)
            ' The key never holds DBNull. Since AutoIncrement supplies a value for every new row,
            ' this rule only matters if code writes DBNull into it explicitly.
            columnProductID.AllowDBNull = False
            ' Caption is display text only. Lookups by name use the ColumnName "ProductID", so
            ' changing the caption does not affect code that indexes by name.
            columnProductID.Caption = "Product ID"
            ' Unique rejects a second row with the same ProductID by throwing ConstraintException
            ' while constraints are enforced. The primary key set at the end of this method keeps
            ' that same guarantee.
            columnProductID.Unique = True
            ' AutoIncrement fills ProductID in when a row is added without one. A value assigned
            ' explicitly before Rows.Add is kept instead of the generated one.
            columnProductID.AutoIncrement = True
            ' Seed and step are both -1, so rows created in memory are keyed -1, -2, -3 and so on.
            ' A locally added row is therefore recognisable by its negative key. It cannot share a
            ' value with any loaded ID that is zero or positive, so the unique constraint on this
            ' column does not fire against rows already in the table.
            columnProductID.AutoIncrementSeed = -1
            ' The step is applied to the last value this column handed out, not to the number of
            ' rows present. After rows keyed -1 and -2 are removed, the next new row still
            ' receives -3, so generated keys are not reused while this table instance lives.
            ' Rows.Find(-1) therefore locates the first row added in memory, as long as that row
            ' has not been removed.
            columnProductID.AutoIncrementStep = -1
            ' Every ExtendedProperties value in this method is a string, including flags such as
            ' "false" and numbers such as "5". Readers must parse them. Keys are matched exactly,
            ' with case-sensitive text.
            columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            ' Both visibility flags are read only by code that looks up these exact keys, and the
            ' DataTable shows or hides nothing because of them. All 71 columns in this method set
            ' both flags to "true", so neither flag tells one column of this table from another.
            columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            ' "AutoNumber" and "IsKey" only describe the key to the generator's tooling. The
            ' actual numbering comes from AutoIncrement above, and the actual key from PrimaryKey
            ' at the end. Editing these strings changes neither behaviour.
            columnProductID.ExtendedProperties.Add("AutoNumber", "true")
            columnProductID.ExtendedProperties.Add("IsKey", "true")
            ' DataColumn.ReadOnly is also left False, so a generated key can still be overwritten
            ' after Rows.Add. The replacement must stay unique. Writing a ProductID that another
            ' row already holds throws ConstraintException while constraints are enforced.
            columnProductID.ExtendedProperties.Add("ReadOnly", "false")
            ' The storage type comes from GetType(Integer) in the constructor. This type string
            ' only labels the column for code that reads it, so editing it would neither widen nor
            ' narrow what the column accepts.
            columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            ' For this column Description holds the same text as Caption, but the two are separate
            ' strings. Changing the Caption does not update this entry, and the DataTable consults
            ' neither when it stores or finds values.
            columnProductID.ExtendedProperties.Add("Description", "Product ID")
            ' "Length" "5" is metadata only. The Integer column accepts any Int32 up to
            ' 2,147,483,647, far more than five digits.
            columnProductID.ExtendedProperties.Add("Length", "5")
            ' Decimals "0" agrees with the Integer storage, which holds whole numbers only. The
            ' entry itself limits nothing.
            columnProductID.ExtendedProperties.Add("Decimals", "0")
            ' The AutoIDType domain string appears on six columns: this key plus ProductTypeID,
            ' ProductPackagingID, ProductLocationID, ProductGroupID and UnitOfMeasureID. Because
            ' the entry is identical on all six, it cannot pick out the generated key. Only the
            ' AutoIncrement property, and the AutoNumber entry found in this block alone, single
            ' ProductID out.
            columnProductID.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductID.ExtendedProperties.Add("DomainType", "AutoIDType")
            ' The metadata key is AllowDBNulls, with a trailing s, and it is separate from the
            ' DataColumn.AllowDBNull property set above. In this method the two agree on every
            ' column, but the table enforces only the property. Changing one leaves the other as
            ' it was, and the table then follows the property alone.
            columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            ' Every column in this method sets IsInReader to "true". The DataTable ignores the
            ' entry, so it has no effect on what Load or a DataAdapter Fill puts into the column.
            columnProductID.ExtendedProperties.Add("IsInReader", "true")
            ' The table applies no casing of its own and stores text exactly as assigned, whatever
            ' this entry says. All 71 columns carry "default" here, the numeric and Boolean ones
            ' included.
            columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
            ' Every column here has IsPassword "false". The DataTable masks nothing in any case:
            ' WriteXml writes each stored value as it stands.
            columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            ' "Deklarit.InternalName" repeats the ColumnName in every block of this method.
            ' Renaming a column in one place and not the other leaves the two out of step.
            columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            ' Adding the column fixes its ordinal. ProductID is column 0, and each later
            ' Columns.Add takes the next index: ProductPLUCode is 1, PriceLvl1 is 29, PriceLvl30
            ' is 58, and ProductCurrentWeight is the last at 70. Code that reads ItemArray or uses
            ' numeric indexes depends on this sequence. Moving or inserting a block shifts every
            ' column after it.
            Columns.Add(columnProductID)

            ' The PLU code is required text capped at 16 characters. Uniqueness is not enforced:
            ' two rows may hold the same PLU code.
            columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", MappingType.Element)
            ' Setting AllowDBNull while the table has no rows cannot fail. Changing it to False
            ' later, on a table that already holds DBNull in this column, throws DataException
            ' instead of repairing the offending rows.
            columnProductPLUCode.AllowDBNull = False
            ' A caption passed to Columns(...) as if it were a name matches no column. The string
            ' indexer then returns Nothing instead of throwing, so the mistake surfaces later as a
            ' NullReferenceException at the first member access.
            columnProductPLUCode.Caption = "Product PLU Code"
            ' Once MaxLength is set, assigning a longer string throws ArgumentException rather
            ' than truncating the value. A 16-character PLU code is accepted, a 17-character one
            ' is rejected.
            columnProductPLUCode.MaxLength = 16
            ' A new row starts with DBNull here while AllowDBNull is False, which makes the PLU
            ' code mandatory. Once constraints are checked, a row still holding DBNull in this
            ' column raises NoNullAllowedException. Callers must assign a value between NewRow and
            ' Rows.Add. The same DBNull-default, not-null pairing makes these columns mandatory as
            ' well: EAN barcode, accounting code, description, CyhperType, product type ID,
            ' packaging ID and price.
            columnProductPLUCode.DefaultValue = System.Convert.DBNull
            ' All 71 columns set IsDescription to "false", so this flag marks none of them. The
            ' table ignores it either way.
            columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "false")
            ' The type strings follow the .NET types only loosely. Every String column carries
            ' "svchar" and every Boolean column "boolean". Every numeric column carries "int",
            ' whether it stores Integer, Int16, Long or Decimal. Code that needs the real storage
            ' type gets it from DataColumn.DataType, not from this entry.
            columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            ' Here the metadata Length and MaxLength agree at 16. Only MaxLength is enforced, so
            ' editing this string alone neither widens nor narrows the column. Both must change
            ' together to stay in step.
            columnProductPLUCode.ExtendedProperties.Add("Length", "16")
            columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
            columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
            columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            ' The column joins the table at ordinal 1. A DataColumn instance belongs to one table
            ' at a time, so adding this same object to a second table throws ArgumentException.
            Columns.Add(columnProductPLUCode)

            ' The metadata Length for this code is 12 digits. A twelve-digit value such as
            ' 999,999,999,999 exceeds Int32.MaxValue (2,147,483,647), so the column is typed Long.
            ' Because the value is stored as a number, leading zeros are not kept: a code entered
            ' as 012345678905 reads back as 12345678905. Any fixed-width display must pad it
            ' again. VB names are case-insensitive, so System.data.MappingType here is the same
            ' enum as MappingType elsewhere.
            columnProductEANBarcode = New DataColumn("ProductEANBarcode", GetType(Long), "", System.data.MappingType.Element)
            columnProductEANBarcode.AllowDBNull = False
            columnProductEANBarcode.Caption = "Product EAN Barcode"
            ' No default is supplied, so the barcode must be set before the row is added. Zero is
            ' a valid Long and is not treated as missing.
            columnProductEANBarcode.DefaultValue = System.Convert.DBNull
            columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductEANBarcode.ExtendedProperties.Add("IsKey", "false")
            columnProductEANBarcode.ExtendedProperties.Add("ReadOnly", "false")
            ' The type string reads "int" while the column stores Long. Storage follows
            ' GetType(Long), so a barcode of 999,999,999,999, well above Int32.MaxValue, is kept
            ' in full whatever this entry says.
            columnProductEANBarcode.ExtendedProperties.Add("DeklaritType", "int")
            columnProductEANBarcode.ExtendedProperties.Add("Description", "Product EAN Barcode")
            columnProductEANBarcode.ExtendedProperties.Add("Length", "12")
            columnProductEANBarcode.ExtendedProperties.Add("Decimals", "0")
            columnProductEANBarcode.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductEANBarcode.ExtendedProperties.Add("IsInReader", "true")
            columnProductEANBarcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductEANBarcode.ExtendedProperties.Add("Deklarit.InternalName", "ProductEANBarcode")
            ' Ordinal 2. As a Long, the barcode sorts and filters numerically in a DataView or
            ' Select, so 99 comes before 100. The text code columns on either side compare
            ' characters instead, and there "100" sorts before "99".
            Columns.Add(columnProductEANBarcode)

            ' The accounting code is required and capped at 20 characters. Like the PLU code, it
            ' starts as DBNull and must be filled before Rows.Add.
            columnProductAccountingCode = New DataColumn("ProductAccountingCode", GetType(String), "", MappingType.Element)
            columnProductAccountingCode.AllowDBNull = False
            columnProductAccountingCode.Caption = "Product Accounting Code"
            ' A 20-character accounting code is stored, and a 21-character one is rejected with
            ' ArgumentException. The customer code and CyhperType share this 20-character limit.
            columnProductAccountingCode.MaxLength = 20
            columnProductAccountingCode.DefaultValue = System.Convert.DBNull
            columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductAccountingCode.ExtendedProperties.Add("IsKey", "false")
            columnProductAccountingCode.ExtendedProperties.Add("ReadOnly", "false")
            columnProductAccountingCode.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductAccountingCode.ExtendedProperties.Add("Description", "Product Accounting Code")
            columnProductAccountingCode.ExtendedProperties.Add("Length", "20")
            columnProductAccountingCode.ExtendedProperties.Add("Decimals", "0")
            columnProductAccountingCode.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductAccountingCode.ExtendedProperties.Add("IsInReader", "true")
            columnProductAccountingCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductAccountingCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductAccountingCode")
            ' Ordinal 3. Among the not-null columns, ProductID is filled by AutoIncrement, and
            ' ProductInactive, PriceLvl1 to PriceLvl20 and ProductWeightBased are filled by their
            ' defaults. Every other not-null column must be set by the caller before Rows.Add.
            Columns.Add(columnProductAccountingCode)

            ' The customer code is optional. DBNull and an empty string are different stored
            ' values, so a check for one does not catch the other.
            columnProductCustomerCode = New DataColumn("ProductCustomerCode", GetType(String), "", MappingType.Element)
            ' Optional, so a row can be added with this column still DBNull. Casting that DBNull
            ' to String with CStr or DirectCast throws InvalidCastException, so readers must test
            ' IsNull first.
            columnProductCustomerCode.AllowDBNull = True
            columnProductCustomerCode.Caption = "Product Customer Code"
            ' MaxLength counts the characters of the .NET string, so 20 characters are accepted
            ' however many bytes they would take in a database encoding.
            columnProductCustomerCode.MaxLength = 20
            ' WriteXml leaves out the element for a row whose value here is DBNull but writes an
            ' empty element for "". That keeps the two states apart when the XML is read back.
            columnProductCustomerCode.DefaultValue = System.Convert.DBNull
            columnProductCustomerCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCustomerCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCustomerCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCustomerCode.ExtendedProperties.Add("IsKey", "false")
            columnProductCustomerCode.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCustomerCode.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductCustomerCode.ExtendedProperties.Add("Description", "Product Customer Code")
            columnProductCustomerCode.ExtendedProperties.Add("Length", "20")
            columnProductCustomerCode.ExtendedProperties.Add("Decimals", "0")
            columnProductCustomerCode.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCustomerCode.ExtendedProperties.Add("IsInReader", "true")
            columnProductCustomerCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCustomerCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCustomerCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductCustomerCode")
            ' Ordinal 4, the first optional column. Every column before it refuses DBNull.
            Columns.Add(columnProductCustomerCode)

            ' MaxLength is not set on this column, so it keeps its default of -1, and the table
            ' accepts a description of any length. The 500 given as "Length" in the metadata below
            ' is not enforced by the DataTable. The column is still required: AllowDBNull is False
            ' and it starts as DBNull.
            columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", MappingType.Element)
            ' Only DBNull is refused here, so an empty string satisfies AllowDBNull False. A row
            ' whose description is "" is added without error, even though the column is required.
            columnProductDescription.AllowDBNull = False
            columnProductDescription.Caption = "Product Description"
            columnProductDescription.DefaultValue = System.Convert.DBNull
            columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductDescription.ExtendedProperties.Add("IsKey", "false")
            columnProductDescription.ExtendedProperties.Add("ReadOnly", "false")
            columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            columnProductDescription.ExtendedProperties.Add("Length", "500")
            columnProductDescription.ExtendedProperties.Add("Decimals", "0")
            ' This is the only column with the NoteType domain string. ProductCustomText2 has the
            ' same metadata Length of 500 and likewise no MaxLength, but it carries no domain
            ' entries at all.
            columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
            columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
            columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            ' Ordinal 5. With no MaxLength set, this column and ProductCustomText2 are the only
            ' String columns here that accept text of any length.
            Columns.Add(columnProductDescription)

            ' The brand name is optional and capped at 50 characters.
            columnProductBrandName = New DataColumn("ProductBrandName", GetType(String), "", MappingType.Element)
            columnProductBrandName.AllowDBNull = True
            columnProductBrandName.Caption = "Product Brand Name"
            ' The same 50-character cap applies to the brand, company type, product type order,
            ' product type, packaging, area, specie and unit of measure text columns, and to
            ' custom texts 3 to 5. A 51-character value in any of them is rejected.
            columnProductBrandName.MaxLength = 50
            columnProductBrandName.DefaultValue = System.Convert.DBNull
            columnProductBrandName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductBrandName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductBrandName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductBrandName.ExtendedProperties.Add("IsKey", "false")
            columnProductBrandName.ExtendedProperties.Add("ReadOnly", "false")
            columnProductBrandName.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductBrandName.ExtendedProperties.Add("Description", "Product Brand Name")
            columnProductBrandName.ExtendedProperties.Add("Length", "50")
            columnProductBrandName.ExtendedProperties.Add("Decimals", "0")
            columnProductBrandName.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductBrandName.ExtendedProperties.Add("IsInReader", "true")
            columnProductBrandName.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductBrandName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductBrandName.ExtendedProperties.Add("Deklarit.InternalName", "ProductBrandName")
            ' Ordinal 6. It sits between the required description and the required CyhperType, so
            ' numeric indexes cannot assume that required and optional columns are grouped.
            Columns.Add(columnProductBrandName)

            ' CyhperType is required text of at most 20 characters. It starts as DBNull and must
            ' be set before the row is added.
            columnCyhperType = New DataColumn("CyhperType", GetType(String), "", MappingType.Element)
            columnCyhperType.AllowDBNull = False
            columnCyhperType.Caption = "Cyhper Type"
            columnCyhperType.MaxLength = 20
            columnCyhperType.DefaultValue = System.Convert.DBNull
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCyhperType.ExtendedProperties.Add("IsKey", "false")
            columnCyhperType.ExtendedProperties.Add("ReadOnly", "false")
            columnCyhperType.ExtendedProperties.Add("DeklaritType", "svchar")
            columnCyhperType.ExtendedProperties.Add("Description", "Cyhper Type")
            columnCyhperType.ExtendedProperties.Add("Length", "20")
            columnCyhperType.ExtendedProperties.Add("Decimals", "0")
            columnCyhperType.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCyhperType.ExtendedProperties.Add("IsInReader", "true")
            columnCyhperType.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCyhperType.ExtendedProperties.Add("Deklarit.InternalName", "CyhperType")
            ' Ordinal 7. This is the last required String column. Every String column after it
            ' accepts DBNull.
            Columns.Add(columnCyhperType)

            ' Int16 holds -32,768 to 32,767. The metadata length of 2 digits fits easily, but a
            ' value such as 40,000 is rejected when assigned because it cannot be converted to
            ' Int16.
            columnCompanyTypeID = New DataColumn("CompanyTypeID", GetType(Int16), "", MappingType.Element)
            ' Optional, so a row may be added with no company type. ProductTypeID and
            ' ProductPackagingID, which follow, are required.
            columnCompanyTypeID.AllowDBNull = True
            columnCompanyTypeID.Caption = "Company Type ID"
            columnCompanyTypeID.DefaultValue = System.Convert.DBNull
            columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyTypeID.ExtendedProperties.Add("IsKey", "false")
            columnCompanyTypeID.ExtendedProperties.Add("ReadOnly", "false")
            ' The type string reads "int" for this Int16 column, the same string the Integer, Long
            ' and Decimal columns carry, so it does not show the narrower Int16 range.
            columnCompanyTypeID.ExtendedProperties.Add("DeklaritType", "int")
            columnCompanyTypeID.ExtendedProperties.Add("Description", "Company Type ID")
            columnCompanyTypeID.ExtendedProperties.Add("Length", "2")
            columnCompanyTypeID.ExtendedProperties.Add("Decimals", "0")
            columnCompanyTypeID.ExtendedProperties.Add("AllowDBNulls", "true")
            columnCompanyTypeID.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyTypeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyTypeID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeID")
            ' Ordinal 8. Values read through the row come back as boxed Int16, so
            ' DirectCast(row("CompanyTypeID"), Integer) throws InvalidCastException, while CInt
            ' converts the value.
            Columns.Add(columnCompanyTypeID)

            ' This description sits beside CompanyTypeID. Nothing in this table links the two, so
            ' the text is not refreshed when the ID changes.
            columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(String), "", MappingType.Element)
            columnCompanyTypeDesc.AllowDBNull = True
            ' The caption drops the Desc suffix of the ColumnName, so caption and name differ by
            ' more than spacing. The metadata Description below repeats the caption text, not the
            ' name.
            columnCompanyTypeDesc.Caption = "Company Type"
            columnCompanyTypeDesc.MaxLength = 50
            columnCompanyTypeDesc.DefaultValue = System.Convert.DBNull
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("IsKey", "false")
            ' This "ReadOnly" entry is metadata only. DataColumn.ReadOnly is left at False, so the
            ' table accepts writes to this description like any other column. The same holds for
            ' every other "ReadOnly" = "true" entry in this method: product type, packaging,
            ' location, area, group, specie and unit of measure descriptions.
            columnCompanyTypeDesc.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("DeklaritType", "svchar")
            columnCompanyTypeDesc.ExtendedProperties.Add("Description", "Company Type")
            columnCompanyTypeDesc.ExtendedProperties.Add("Length", "50")
            columnCompanyTypeDesc.ExtendedProperties.Add("Decimals", "0")
            columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            ' Ordinal 9, directly after the ID it describes. A row's ItemArray holds the pair at
            ' indexes 8 and 9.
            Columns.Add(columnCompanyTypeDesc)

            ' The AutoIDType domain does not make this column generate values: AutoIncrement is
            ' set only on ProductID. The product type ID is required, starts as DBNull, and must
            ' come from the caller. Zero is accepted.
            columnProductTypeID = New DataColumn("ProductTypeID", GetType(Integer), "", MappingType.Element)
            columnProductTypeID.AllowDBNull = False
            columnProductTypeID.Caption = "Product Type ID"
            columnProductTypeID.DefaultValue = System.Convert.DBNull
            columnProductTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductTypeID.ExtendedProperties.Add("IsKey", "false")
            columnProductTypeID.ExtendedProperties.Add("ReadOnly", "false")
            columnProductTypeID.ExtendedProperties.Add("DeklaritType", "int")
            columnProductTypeID.ExtendedProperties.Add("Description", "Product Type ID")
            ' Length "5" suggests five digits, but the Integer column accepts any Int32, negatives
            ' included. Product type IDs of -3 and 100,000 are both stored.
            columnProductTypeID.ExtendedProperties.Add("Length", "5")
            columnProductTypeID.ExtendedProperties.Add("Decimals", "0")
            columnProductTypeID.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductTypeID.ExtendedProperties.Add("DomainType", "AutoIDType")
            columnProductTypeID.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductTypeID.ExtendedProperties.Add("IsInReader", "true")
            columnProductTypeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductTypeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductTypeID.ExtendedProperties.Add("Deklarit.InternalName", "ProductTypeID")
            ' Ordinal 10. No ForeignKeyConstraint is created in this method, so any Integer is
            ' accepted here, including an ID that matches no product type.
            Columns.Add(columnProductTypeID)

            ' The product type order is stored as text, so a sort on it compares characters: "10"
            ' sorts before "9". It is optional and capped at 50 characters.
            columnProductTypeOrder = New DataColumn("ProductTypeOrder", GetType(String), "", MappingType.Element)
            ' Nothing checks that the order text is numeric, so a value such as "first" is
            ' accepted. Any numeric use must convert it and handle the failure.
            columnProductTypeOrder.AllowDBNull = True
            columnProductTypeOrder.Caption = "Product Type Order"
            columnProductTypeOrder.MaxLength = 50
            columnProductTypeOrder.DefaultValue = System.Convert.DBNull
            columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductTypeOrder.ExtendedProperties.Add("IsKey", "false")
            columnProductTypeOrder.ExtendedProperties.Add("ReadOnly", "false")
            columnProductTypeOrder.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductTypeOrder.ExtendedProperties.Add("Description", "Product Type Order")
            columnProductTypeOrder.ExtendedProperties.Add("Length", "50")
            columnProductTypeOrder.ExtendedProperties.Add("Decimals", "0")
            columnProductTypeOrder.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductTypeOrder.ExtendedProperties.Add("IsInReader", "true")
            columnProductTypeOrder.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductTypeOrder.ExtendedProperties.Add("Deklarit.InternalName", "ProductTypeOrder")
            ' Ordinal 11, placed between ProductTypeID and ProductType rather than after the pair.
            Columns.Add(columnProductTypeOrder)

            ' This description is optional and capped at 50 characters. It is not tied to
            ' ProductTypeID by any relation in this table.
            columnProductType = New DataColumn("ProductType", GetType(String), "", MappingType.Element)
            columnProductType.AllowDBNull = True
            columnProductType.Caption = "Product Type"
            columnProductType.MaxLength = 50
            columnProductType.DefaultValue = System.Convert.DBNull
            columnProductType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductType.ExtendedProperties.Add("IsKey", "false")
            columnProductType.ExtendedProperties.Add("ReadOnly", "true")
            columnProductType.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductType.ExtendedProperties.Add("Description", "Product Type")
            columnProductType.ExtendedProperties.Add("Length", "50")
            columnProductType.ExtendedProperties.Add("Decimals", "0")
            columnProductType.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductType.ExtendedProperties.Add("IsInReader", "true")
            columnProductType.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductType.ExtendedProperties.Add("Deklarit.InternalName", "ProductType")
            ' Ordinal 12. Name lookups match whole names, so "ProductType" finds this column and
            ' never ProductTypeID or ProductTypeOrder, although it is a prefix of both.
            Columns.Add(columnProductType)

            ' The packaging ID is required and starts as DBNull, like ProductTypeID. No value is
            ' generated for it despite the AutoIDType domain.
            columnProductPackagingID = New DataColumn("ProductPackagingID", GetType(Integer), "", MappingType.Element)
            columnProductPackagingID.AllowDBNull = False
            columnProductPackagingID.Caption = "Product Packaging ID"
            columnProductPackagingID.DefaultValue = System.Convert.DBNull
            columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductPackagingID.ExtendedProperties.Add("IsKey", "false")
            columnProductPackagingID.ExtendedProperties.Add("ReadOnly", "false")
            columnProductPackagingID.ExtendedProperties.Add("DeklaritType", "int")
            columnProductPackagingID.ExtendedProperties.Add("Description", "Product Packaging ID")
            columnProductPackagingID.ExtendedProperties.Add("Length", "5")
            columnProductPackagingID.ExtendedProperties.Add("Decimals", "0")
            columnProductPackagingID.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductPackagingID.ExtendedProperties.Add("DomainType", "AutoIDType")
            columnProductPackagingID.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductPackagingID.ExtendedProperties.Add("IsInReader", "true")
            columnProductPackagingID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductPackagingID.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackagingID")
            ' Ordinal 13, the last required ID column. All later ID columns accept DBNull.
            Columns.Add(columnProductPackagingID)

            ' System.Data.MappingType written in full is the same enum as the short MappingType
            ' used elsewhere.
            columnProductPackaging = New DataColumn("ProductPackaging", GetType(String), "", System.Data.MappingType.Element)
            ' ProductPackagingID is required while this text is optional, so an added row can hold
            ' a packaging ID beside a DBNull packaging text.
            columnProductPackaging.AllowDBNull = True
            columnProductPackaging.Caption = "Product Packaging"
            columnProductPackaging.MaxLength = 50
            columnProductPackaging.DefaultValue = System.Convert.DBNull
            columnProductPackaging.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductPackaging.ExtendedProperties.Add("IsKey", "false")
            columnProductPackaging.ExtendedProperties.Add("ReadOnly", "true")
            columnProductPackaging.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductPackaging.ExtendedProperties.Add("Description", "Product Packaging")
            columnProductPackaging.ExtendedProperties.Add("Length", "50")
            columnProductPackaging.ExtendedProperties.Add("Decimals", "0")
            columnProductPackaging.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductPackaging.ExtendedProperties.Add("IsInReader", "true")
            columnProductPackaging.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductPackaging.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductPackaging.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackaging")
            ' Ordinal 14.
            Columns.Add(columnProductPackaging)

            ' The metadata "Description" here reads "Location ID" while the Caption reads "Product
            ' Location ID". They are separate strings, and changing one leaves the other as it is.
            columnProductLocationID = New DataColumn("ProductLocationID", GetType(Integer), "", MappingType.Element)
            ' Optional, unlike the type and packaging IDs before it, so a row may be added with no
            ' location.
            columnProductLocationID.AllowDBNull = True
            columnProductLocationID.Caption = "Product Location ID"
            columnProductLocationID.DefaultValue = System.Convert.DBNull
            columnProductLocationID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductLocationID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductLocationID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductLocationID.ExtendedProperties.Add("IsKey", "false")
            columnProductLocationID.ExtendedProperties.Add("ReadOnly", "false")
            columnProductLocationID.ExtendedProperties.Add("DeklaritType", "int")
            columnProductLocationID.ExtendedProperties.Add("Description", "Location ID")
            columnProductLocationID.ExtendedProperties.Add("Length", "5")
            columnProductLocationID.ExtendedProperties.Add("Decimals", "0")
            columnProductLocationID.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductLocationID.ExtendedProperties.Add("DomainType", "AutoIDType")
            columnProductLocationID.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductLocationID.ExtendedProperties.Add("IsInReader", "true")
            columnProductLocationID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductLocationID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductLocationID.ExtendedProperties.Add("Deklarit.InternalName", "ProductLocationID")
            ' Ordinal 15. With DBNull allowed, a filter such as "ProductLocationID = 3" passes
            ' over rows that hold DBNull here, and "ProductLocationID IS NULL" selects them.
            Columns.Add(columnProductLocationID)

            ' Capped at 100 characters. The metadata "Description" is "Location", again separate
            ' from the Caption.
            columnProductLocationDescription = New DataColumn("ProductLocationDescription", GetType(String), "", MappingType.Element)
            columnProductLocationDescription.AllowDBNull = True
            columnProductLocationDescription.Caption = "Product Location Description"
            ' No other column uses a 100-character cap. A 100-character location is stored, and a
            ' 101-character one is rejected.
            columnProductLocationDescription.MaxLength = 100
            columnProductLocationDescription.DefaultValue = System.Convert.DBNull
            columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductLocationDescription.ExtendedProperties.Add("IsKey", "false")
            columnProductLocationDescription.ExtendedProperties.Add("ReadOnly", "true")
            columnProductLocationDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductLocationDescription.ExtendedProperties.Add("Description", "Location")
            columnProductLocationDescription.ExtendedProperties.Add("Length", "100")
            columnProductLocationDescription.ExtendedProperties.Add("Decimals", "0")
            columnProductLocationDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductLocationDescription.ExtendedProperties.Add("IsInReader", "true")
            columnProductLocationDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductLocationDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductLocationDescription")
            ' Ordinal 16.
            Columns.Add(columnProductLocationDescription)

            ' Unlike the other ID columns, the area ID carries no IsDomainAttribute or DomainType
            ' entries. It is optional, and DBNull means no area is set.
            columnProductAreaID = New DataColumn("ProductAreaID", GetType(Integer), "", MappingType.Element)
            columnProductAreaID.AllowDBNull = True
            columnProductAreaID.Caption = "Product Area ID"
            ' With no default value and no relation, an area ID of 999 that matches no area is
            ' stored as readily as DBNull.
            columnProductAreaID.DefaultValue = System.Convert.DBNull
            columnProductAreaID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductAreaID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductAreaID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductAreaID.ExtendedProperties.Add("IsKey", "false")
            columnProductAreaID.ExtendedProperties.Add("ReadOnly", "false")
            columnProductAreaID.ExtendedProperties.Add("DeklaritType", "int")
            columnProductAreaID.ExtendedProperties.Add("Description", "Product Area ID")
            columnProductAreaID.ExtendedProperties.Add("Length", "5")
            columnProductAreaID.ExtendedProperties.Add("Decimals", "0")
            columnProductAreaID.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductAreaID.ExtendedProperties.Add("IsInReader", "true")
            columnProductAreaID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductAreaID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductAreaID.ExtendedProperties.Add("Deklarit.InternalName", "ProductAreaID")
            ' Ordinal 17.
            Columns.Add(columnProductAreaID)

            ' The area description is optional and capped at 50 characters.
            columnProductAreaDescription = New DataColumn("ProductAreaDescription", GetType(String), "", MappingType.Element)
            columnProductAreaDescription.AllowDBNull = True
            columnProductAreaDescription.Caption = "Product Area Description"
            columnProductAreaDescription.MaxLength = 50
            columnProductAreaDescription.DefaultValue = System.Convert.DBNull
            columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductAreaDescription.ExtendedProperties.Add("IsKey", "false")
            columnProductAreaDescription.ExtendedProperties.Add("ReadOnly", "true")
            columnProductAreaDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductAreaDescription.ExtendedProperties.Add("Description", "Product Area Description")
            columnProductAreaDescription.ExtendedProperties.Add("Length", "50")
            columnProductAreaDescription.ExtendedProperties.Add("Decimals", "0")
            columnProductAreaDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductAreaDescription.ExtendedProperties.Add("IsInReader", "true")
            columnProductAreaDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductAreaDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductAreaDescription")
            ' Ordinal 18.
            Columns.Add(columnProductAreaDescription)

            ' The group ID is optional. A product with DBNull here belongs to no group as far as
            ' this table is concerned.
            columnProductGroupID = New DataColumn("ProductGroupID", GetType(Integer), "", MappingType.Element)
            columnProductGroupID.AllowDBNull = True
            columnProductGroupID.Caption = "Product Group ID"
            ' Optional with a DBNull default. A row built by NewRow and added untouched keeps
            ' DBNull here, and WriteXml then writes no ProductGroupID element for that row.
            columnProductGroupID.DefaultValue = System.Convert.DBNull
            columnProductGroupID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductGroupID.ExtendedProperties.Add("IsKey", "false")
            columnProductGroupID.ExtendedProperties.Add("ReadOnly", "false")
            columnProductGroupID.ExtendedProperties.Add("DeklaritType", "int")
            columnProductGroupID.ExtendedProperties.Add("Description", "Product Group ID")
            columnProductGroupID.ExtendedProperties.Add("Length", "5")
            columnProductGroupID.ExtendedProperties.Add("Decimals", "0")
            columnProductGroupID.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductGroupID.ExtendedProperties.Add("DomainType", "AutoIDType")
            columnProductGroupID.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductGroupID.ExtendedProperties.Add("IsInReader", "true")
            columnProductGroupID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductGroupID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductGroupID.ExtendedProperties.Add("Deklarit.InternalName", "ProductGroupID")
            ' Ordinal 19.
            Columns.Add(columnProductGroupID)

            ' Capped at 200 characters, the group description is the widest length-limited text
            ' column in this table.
            columnProductGroupDescription = New DataColumn("ProductGroupDescription", GetType(String), "", MappingType.Element)
            columnProductGroupDescription.AllowDBNull = True
            columnProductGroupDescription.Caption = "Product Group Description"
            columnProductGroupDescription.MaxLength = 200
            columnProductGroupDescription.DefaultValue = System.Convert.DBNull
            columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductGroupDescription.ExtendedProperties.Add("IsKey", "false")
            columnProductGroupDescription.ExtendedProperties.Add("ReadOnly", "true")
            columnProductGroupDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductGroupDescription.ExtendedProperties.Add("Description", "Product Group Description")
            columnProductGroupDescription.ExtendedProperties.Add("Length", "200")
            columnProductGroupDescription.ExtendedProperties.Add("Decimals", "0")
            columnProductGroupDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductGroupDescription.ExtendedProperties.Add("IsInReader", "true")
            columnProductGroupDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductGroupDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductGroupDescription")
            ' Ordinal 20.
            Columns.Add(columnProductGroupDescription)

            ' Int16 again. The metadata length of 4 digits allows values up to 9,999, which stays
            ' within Int16's maximum of 32,767.
            columnSpecieCode = New DataColumn("SpecieCode", GetType(Int16), "", System.data.MappingType.Element)
            ' Optional. The column checks only that a value converts to Int16, so 32,767 is stored
            ' and 32,768 is rejected, and a negative code such as -5 is accepted too.
            columnSpecieCode.AllowDBNull = True
            columnSpecieCode.Caption = "Specie Code"
            columnSpecieCode.DefaultValue = System.Convert.DBNull
            columnSpecieCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnSpecieCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnSpecieCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnSpecieCode.ExtendedProperties.Add("IsKey", "false")
            columnSpecieCode.ExtendedProperties.Add("ReadOnly", "false")
            columnSpecieCode.ExtendedProperties.Add("DeklaritType", "int")
            columnSpecieCode.ExtendedProperties.Add("Description", "Specie Code")
            columnSpecieCode.ExtendedProperties.Add("Length", "4")
            columnSpecieCode.ExtendedProperties.Add("Decimals", "0")
            columnSpecieCode.ExtendedProperties.Add("AllowDBNulls", "true")
            columnSpecieCode.ExtendedProperties.Add("IsInReader", "true")
            columnSpecieCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnSpecieCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnSpecieCode.ExtendedProperties.Add("Deklarit.InternalName", "SpecieCode")
            ' Ordinal 21. This is the second Int16 column, after CompanyTypeID, and the same
            ' DirectCast rule applies when reading it.
            Columns.Add(columnSpecieCode)

            ' The specie description is optional and capped at 50 characters.
            columnSpecieDescription = New DataColumn("SpecieDescription", GetType(String), "", MappingType.Element)
            columnSpecieDescription.AllowDBNull = True
            columnSpecieDescription.Caption = "Specie Description"
            columnSpecieDescription.MaxLength = 50
            columnSpecieDescription.DefaultValue = System.Convert.DBNull
            columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnSpecieDescription.ExtendedProperties.Add("IsKey", "false")
            columnSpecieDescription.ExtendedProperties.Add("ReadOnly", "true")
            columnSpecieDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            columnSpecieDescription.ExtendedProperties.Add("Description", "Specie Description")
            columnSpecieDescription.ExtendedProperties.Add("Length", "50")
            columnSpecieDescription.ExtendedProperties.Add("Decimals", "0")
            columnSpecieDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            columnSpecieDescription.ExtendedProperties.Add("IsInReader", "true")
            columnSpecieDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnSpecieDescription.ExtendedProperties.Add("Deklarit.InternalName", "SpecieDescription")
            ' Ordinal 22.
            Columns.Add(columnSpecieDescription)

            ' The unit of measure ID is optional. DBNull means no unit is recorded.
            columnUnitOfMeasureID = New DataColumn("UnitOfMeasureID", GetType(Integer), "", MappingType.Element)
            columnUnitOfMeasureID.AllowDBNull = True
            columnUnitOfMeasureID.Caption = "Unit Of Measure ID"
            columnUnitOfMeasureID.DefaultValue = System.Convert.DBNull
            columnUnitOfMeasureID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnUnitOfMeasureID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnUnitOfMeasureID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnUnitOfMeasureID.ExtendedProperties.Add("IsKey", "false")
            columnUnitOfMeasureID.ExtendedProperties.Add("ReadOnly", "false")
            columnUnitOfMeasureID.ExtendedProperties.Add("DeklaritType", "int")
            columnUnitOfMeasureID.ExtendedProperties.Add("Description", "Unit Of Measure ID")
            columnUnitOfMeasureID.ExtendedProperties.Add("Length", "5")
            columnUnitOfMeasureID.ExtendedProperties.Add("Decimals", "0")
            columnUnitOfMeasureID.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnUnitOfMeasureID.ExtendedProperties.Add("DomainType", "AutoIDType")
            columnUnitOfMeasureID.ExtendedProperties.Add("AllowDBNulls", "true")
            columnUnitOfMeasureID.ExtendedProperties.Add("IsInReader", "true")
            columnUnitOfMeasureID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnUnitOfMeasureID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnUnitOfMeasureID.ExtendedProperties.Add("Deklarit.InternalName", "UnitOfMeasureID")
            ' Ordinal 23.
            Columns.Add(columnUnitOfMeasureID)

            ' The unit of measure description is optional and capped at 50 characters.
            columnUnitOfMeasureDescription = New DataColumn("UnitOfMeasureDescription", GetType(String), "", MappingType.Element)
            columnUnitOfMeasureDescription.AllowDBNull = True
            columnUnitOfMeasureDescription.Caption = "Unit Of Measure Description"
            columnUnitOfMeasureDescription.MaxLength = 50
            columnUnitOfMeasureDescription.DefaultValue = System.Convert.DBNull
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("IsKey", "false")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("ReadOnly", "true")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Description", "Unit Of Measure Description")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Length", "50")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Decimals", "0")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("IsInReader", "true")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnUnitOfMeasureDescription.ExtendedProperties.Add("Deklarit.InternalName", "UnitOfMeasureDescription")
            ' Ordinal 24, the last of the ID and description columns. The flags and amounts follow
            ' from ordinal 25.
            Columns.Add(columnUnitOfMeasureDescription)

            ' Not nullable, with a default of False, so a new product is active unless code sets
            ' this flag. An added row never holds DBNull here.
            columnProductInactive = New DataColumn("ProductInactive", GetType(Boolean), "", MappingType.Element)
            columnProductInactive.AllowDBNull = False
            columnProductInactive.Caption = "Product Inactive"
            ' The default is a Boolean False that matches the column type, so no conversion takes
            ' place. NewRow puts False here before the caller sets anything.
            columnProductInactive.DefaultValue = False
            columnProductInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductInactive.ExtendedProperties.Add("IsKey", "false")
            columnProductInactive.ExtendedProperties.Add("ReadOnly", "false")
            columnProductInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            columnProductInactive.ExtendedProperties.Add("Description", "Product Inactive")
            ' Length "1" and the boolean type string describe a one-character flag, but the column
            ' holds .NET Boolean values, and WriteXml writes them as "true" and "false".
            columnProductInactive.ExtendedProperties.Add("Length", "1")
            columnProductInactive.ExtendedProperties.Add("Decimals", "0")
            columnProductInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
            ' The BooleanType domain appears on ProductInactive, ProductTax and
            ' ProductWeightBased. ProductOrderWarn, the fourth Boolean column, carries no domain
            ' entries.
            columnProductInactive.ExtendedProperties.Add("DomainType", "BooleanType")
            columnProductInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductInactive.ExtendedProperties.Add("IsInReader", "true")
            columnProductInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductInactive.ExtendedProperties.Add("Deklarit.InternalName", "ProductInactive")
            ' Ordinal 25.
            Columns.Add(columnProductInactive)

            ' Nullable but defaulting to False, so a new row starts False. DBNull appears only if
            ' written explicitly, yet readers must still allow for three states.
            columnProductTax = New DataColumn("ProductTax", GetType(Boolean), "", MappingType.Element)
            columnProductTax.AllowDBNull = True
            columnProductTax.Caption = "Product Tax"
            ' A filter such as "ProductTax = false" selects rows holding False but not rows where
            ' DBNull has been written. Those need "ProductTax IS NULL".
            columnProductTax.DefaultValue = False
            columnProductTax.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductTax.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductTax.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductTax.ExtendedProperties.Add("IsKey", "false")
            columnProductTax.ExtendedProperties.Add("ReadOnly", "false")
            columnProductTax.ExtendedProperties.Add("DeklaritType", "boolean")
            columnProductTax.ExtendedProperties.Add("Description", "Product Tax")
            columnProductTax.ExtendedProperties.Add("Length", "1")
            columnProductTax.ExtendedProperties.Add("Decimals", "0")
            columnProductTax.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductTax.ExtendedProperties.Add("DomainType", "BooleanType")
            columnProductTax.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductTax.ExtendedProperties.Add("IsInReader", "true")
            columnProductTax.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductTax.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductTax.ExtendedProperties.Add("Deklarit.InternalName", "ProductTax")
            ' Ordinal 26.
            Columns.Add(columnProductTax)

            ' The cost is optional. DBNull means no cost is recorded, which is different from a
            ' cost of 0.
            columnProductCost = New DataColumn("ProductCost", GetType(Decimal), "", System.Data.MappingType.Element)
            columnProductCost.AllowDBNull = True
            columnProductCost.Caption = "Product Cost"
            columnProductCost.DefaultValue = System.Convert.DBNull
            columnProductCost.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCost.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCost.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCost.ExtendedProperties.Add("IsKey", "false")
            columnProductCost.ExtendedProperties.Add("ReadOnly", "false")
            ' The type string reads "int", but the column stores Decimal, so a cost of 12.5 keeps
            ' its fraction. WriteXml writes Decimal values with a period as separator whatever the
            ' machine's culture, for example 12.5.
            columnProductCost.ExtendedProperties.Add("DeklaritType", "int")
            columnProductCost.ExtendedProperties.Add("Description", "Product Cost")
            columnProductCost.ExtendedProperties.Add("Length", "5")
            ' "Length" "5" and "Decimals" "2" are metadata only. The Decimal column neither rounds
            ' nor limits values, so 12.345 is stored as 12.345.
            columnProductCost.ExtendedProperties.Add("Decimals", "2")
            columnProductCost.ExtendedProperties.Add("IsDomainAttribute", "true")
            ' PriceType appears on 32 columns: ProductCost, ProductPrice and all thirty price
            ' levels. ProductWeight, ProductCurrentQTY and ProductCurrentWeight have the same
            ' "int", "5" and "2" metadata but no domain entries.
            columnProductCost.ExtendedProperties.Add("DomainType", "PriceType")
            columnProductCost.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCost.ExtendedProperties.Add("IsInReader", "true")
            columnProductCost.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCost.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCost.ExtendedProperties.Add("Deklarit.InternalName", "ProductCost")
            ' Ordinal 27.
            Columns.Add(columnProductCost)

            ' The price is required and, unlike the price levels, has no default. It starts as
            ' DBNull and must be set before Rows.Add. A price of 0 is accepted.
            columnProductPrice = New DataColumn("ProductPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            columnProductPrice.AllowDBNull = False
            columnProductPrice.Caption = "Product Price"
            columnProductPrice.DefaultValue = System.Convert.DBNull
            columnProductPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductPrice.ExtendedProperties.Add("IsKey", "false")
            columnProductPrice.ExtendedProperties.Add("ReadOnly", "false")
            columnProductPrice.ExtendedProperties.Add("DeklaritType", "int")
            columnProductPrice.ExtendedProperties.Add("Description", "Product Price")
            ' Length "5" with Decimals "2" is not a range check. The Decimal column stores a price
            ' of 123,456.78, or of -4, as given.
            columnProductPrice.ExtendedProperties.Add("Length", "5")
            columnProductPrice.ExtendedProperties.Add("Decimals", "2")
            columnProductPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductPrice.ExtendedProperties.Add("DomainType", "PriceType")
            columnProductPrice.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductPrice.ExtendedProperties.Add("IsInReader", "true")
            columnProductPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductPrice.ExtendedProperties.Add("Deklarit.InternalName", "ProductPrice")
            ' Ordinal 28, the last column before the thirty price levels.
            Columns.Add(columnProductPrice)

            ' First of thirty price levels that share one pattern: Decimal values, a default of 0,
            ' and the PriceType domain. Only the nullability changes at level 21.
            columnPriceLvl1 = New DataColumn("PriceLvl1", GetType(Decimal), "", MappingType.Element)
            ' Levels 1 to 20 refuse DBNull. Together with the default of 0, an added row always
            ' holds a number in each of them. Explicitly writing DBNull into one of these levels
            ' makes the row fail with NoNullAllowedException once constraints are checked.
            columnPriceLvl1.AllowDBNull = False
            columnPriceLvl1.Caption = "Price Lvl1"
            ' The Integer literal 0 is converted to the column's Decimal type when it is set as
            ' the default. Every new row therefore starts with 0 in all thirty price levels, not
            ' with DBNull.
            columnPriceLvl1.DefaultValue = 0
            columnPriceLvl1.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl1.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl1.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl1.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl1.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl1.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl1.ExtendedProperties.Add("Description", "Price Lvl1")
            columnPriceLvl1.ExtendedProperties.Add("Length", "5")
            columnPriceLvl1.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl1.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl1.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl1.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl1.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl1.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl1.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl1.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl1")
            ' After this Add, the remaining levels follow in number order, so level n sits at
            ' ordinal 28 + n. Level 2 is at 30, level 20 at 48 and level 21 at 49.
            Columns.Add(columnPriceLvl1)

            ' Level 2, at ordinal 30, matches level 1 except for its names: not nullable, default
            ' 0, PriceType domain.
            columnPriceLvl2 = New DataColumn("PriceLvl2", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl2.AllowDBNull = False
            columnPriceLvl2.Caption = "Price Lvl2"
            columnPriceLvl2.DefaultValue = 0
            columnPriceLvl2.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl2.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl2.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl2.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl2.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl2.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl2.ExtendedProperties.Add("Description", "Price Lvl2")
            columnPriceLvl2.ExtendedProperties.Add("Length", "5")
            columnPriceLvl2.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl2.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl2.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl2.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl2.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl2.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl2.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl2.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl2")
            Columns.Add(columnPriceLvl2)

            ' Level 3, ordinal 31. It refuses DBNull and starts at 0.
            columnPriceLvl3 = New DataColumn("PriceLvl3", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl3.AllowDBNull = False
            columnPriceLvl3.Caption = "Price Lvl3"
            columnPriceLvl3.DefaultValue = 0
            columnPriceLvl3.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl3.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl3.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl3.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl3.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl3.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl3.ExtendedProperties.Add("Description", "Price Lvl3")
            columnPriceLvl3.ExtendedProperties.Add("Length", "5")
            columnPriceLvl3.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl3.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl3.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl3.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl3.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl3.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl3.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl3.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl3")
            Columns.Add(columnPriceLvl3)

            ' Level 4, ordinal 32, with the same rules as levels 1 to 3.
            columnPriceLvl4 = New DataColumn("PriceLvl4", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl4.AllowDBNull = False
            columnPriceLvl4.Caption = "Price Lvl4"
            columnPriceLvl4.DefaultValue = 0
            columnPriceLvl4.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl4.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl4.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl4.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl4.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl4.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl4.ExtendedProperties.Add("Description", "Price Lvl4")
            columnPriceLvl4.ExtendedProperties.Add("Length", "5")
            columnPriceLvl4.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl4.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl4.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl4.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl4.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl4.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl4.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl4.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl4")
            Columns.Add(columnPriceLvl4)

            ' Level 5, ordinal 33. A new row reads Decimal 0 here until the caller sets a price.
            columnPriceLvl5 = New DataColumn("PriceLvl5", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl5.AllowDBNull = False
            columnPriceLvl5.Caption = "Price Lvl5"
            columnPriceLvl5.DefaultValue = 0
            columnPriceLvl5.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl5.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl5.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl5.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl5.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl5.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl5.ExtendedProperties.Add("Description", "Price Lvl5")
            columnPriceLvl5.ExtendedProperties.Add("Length", "5")
            columnPriceLvl5.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl5.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl5.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl5.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl5.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl5.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl5.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl5.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl5")
            Columns.Add(columnPriceLvl5)

            ' Level 6, ordinal 34. Not nullable, default 0.
            columnPriceLvl6 = New DataColumn("PriceLvl6", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl6.AllowDBNull = False
            columnPriceLvl6.Caption = "Price Lvl6"
            columnPriceLvl6.DefaultValue = 0
            columnPriceLvl6.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl6.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl6.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl6.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl6.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl6.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl6.ExtendedProperties.Add("Description", "Price Lvl6")
            columnPriceLvl6.ExtendedProperties.Add("Length", "5")
            columnPriceLvl6.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl6.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl6.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl6.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl6.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl6.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl6.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl6.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl6")
            Columns.Add(columnPriceLvl6)

            ' Level 7, ordinal 35. Not nullable, default 0.
            columnPriceLvl7 = New DataColumn("PriceLvl7", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl7.AllowDBNull = False
            columnPriceLvl7.Caption = "Price Lvl7"
            columnPriceLvl7.DefaultValue = 0
            columnPriceLvl7.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl7.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl7.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl7.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl7.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl7.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl7.ExtendedProperties.Add("Description", "Price Lvl7")
            columnPriceLvl7.ExtendedProperties.Add("Length", "5")
            columnPriceLvl7.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl7.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl7.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl7.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl7.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl7.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl7.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl7.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl7")
            Columns.Add(columnPriceLvl7)

            ' Level 8, ordinal 36. Not nullable, default 0.
            columnPriceLvl8 = New DataColumn("PriceLvl8", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl8.AllowDBNull = False
            columnPriceLvl8.Caption = "Price Lvl8"
            columnPriceLvl8.DefaultValue = 0
            columnPriceLvl8.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl8.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl8.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl8.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl8.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl8.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl8.ExtendedProperties.Add("Description", "Price Lvl8")
            columnPriceLvl8.ExtendedProperties.Add("Length", "5")
            columnPriceLvl8.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl8.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl8.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl8.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl8.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl8.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl8.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl8.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl8")
            Columns.Add(columnPriceLvl8)

            ' Level 9, ordinal 37. Not nullable, default 0.
            columnPriceLvl9 = New DataColumn("PriceLvl9", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl9.AllowDBNull = False
            columnPriceLvl9.Caption = "Price Lvl9"
            columnPriceLvl9.DefaultValue = 0
            columnPriceLvl9.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl9.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl9.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl9.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl9.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl9.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl9.ExtendedProperties.Add("Description", "Price Lvl9")
            columnPriceLvl9.ExtendedProperties.Add("Length", "5")
            columnPriceLvl9.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl9.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl9.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl9.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl9.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl9.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl9.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl9.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl9")
            Columns.Add(columnPriceLvl9)

            ' Level 10, ordinal 38. Its name and caption end in two digits, so a text sort of the
            ' column names puts PriceLvl10 between PriceLvl1 and PriceLvl2, unlike the ordinal
            ' order.
            columnPriceLvl10 = New DataColumn("PriceLvl10", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl10.AllowDBNull = False
            columnPriceLvl10.Caption = "Price Lvl10"
            columnPriceLvl10.DefaultValue = 0
            columnPriceLvl10.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl10.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl10.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl10.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl10.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl10.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl10.ExtendedProperties.Add("Description", "Price Lvl10")
            columnPriceLvl10.ExtendedProperties.Add("Length", "5")
            columnPriceLvl10.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl10.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl10.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl10.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl10.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl10.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl10.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl10.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl10")
            Columns.Add(columnPriceLvl10)

            ' Level 11, ordinal 39. Not nullable, default 0.
            columnPriceLvl11 = New DataColumn("PriceLvl11", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl11.AllowDBNull = False
            columnPriceLvl11.Caption = "Price Lvl11"
            columnPriceLvl11.DefaultValue = 0
            columnPriceLvl11.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl11.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl11.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl11.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl11.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl11.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl11.ExtendedProperties.Add("Description", "Price Lvl11")
            columnPriceLvl11.ExtendedProperties.Add("Length", "5")
            columnPriceLvl11.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl11.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl11.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl11.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl11.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl11.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl11.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl11.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl11")
            Columns.Add(columnPriceLvl11)

            ' Level 12, ordinal 40. Not nullable, default 0.
            columnPriceLvl12 = New DataColumn("PriceLvl12", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl12.AllowDBNull = False
            columnPriceLvl12.Caption = "Price Lvl12"
            columnPriceLvl12.DefaultValue = 0
            columnPriceLvl12.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl12.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl12.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl12.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl12.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl12.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl12.ExtendedProperties.Add("Description", "Price Lvl12")
            columnPriceLvl12.ExtendedProperties.Add("Length", "5")
            columnPriceLvl12.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl12.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl12.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl12.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl12.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl12.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl12.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl12.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl12")
            Columns.Add(columnPriceLvl12)

            ' Level 13, ordinal 41. Not nullable, default 0.
            columnPriceLvl13 = New DataColumn("PriceLvl13", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl13.AllowDBNull = False
            columnPriceLvl13.Caption = "Price Lvl13"
            columnPriceLvl13.DefaultValue = 0
            columnPriceLvl13.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl13.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl13.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl13.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl13.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl13.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl13.ExtendedProperties.Add("Description", "Price Lvl13")
            columnPriceLvl13.ExtendedProperties.Add("Length", "5")
            columnPriceLvl13.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl13.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl13.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl13.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl13.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl13.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl13.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl13.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl13")
            Columns.Add(columnPriceLvl13)

            ' Level 14, ordinal 42. Not nullable, default 0.
            columnPriceLvl14 = New DataColumn("PriceLvl14", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl14.AllowDBNull = False
            columnPriceLvl14.Caption = "Price Lvl14"
            columnPriceLvl14.DefaultValue = 0
            columnPriceLvl14.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl14.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl14.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl14.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl14.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl14.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl14.ExtendedProperties.Add("Description", "Price Lvl14")
            columnPriceLvl14.ExtendedProperties.Add("Length", "5")
            columnPriceLvl14.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl14.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl14.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl14.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl14.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl14.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl14.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl14.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl14")
            Columns.Add(columnPriceLvl14)

            ' Level 15, ordinal 43. Not nullable, default 0.
            columnPriceLvl15 = New DataColumn("PriceLvl15", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl15.AllowDBNull = False
            columnPriceLvl15.Caption = "Price Lvl15"
            columnPriceLvl15.DefaultValue = 0
            columnPriceLvl15.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl15.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl15.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl15.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl15.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl15.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl15.ExtendedProperties.Add("Description", "Price Lvl15")
            columnPriceLvl15.ExtendedProperties.Add("Length", "5")
            columnPriceLvl15.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl15.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl15.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl15.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl15.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl15.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl15.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl15.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl15")
            Columns.Add(columnPriceLvl15)

            ' Level 16, ordinal 44. Not nullable, default 0.
            columnPriceLvl16 = New DataColumn("PriceLvl16", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl16.AllowDBNull = False
            columnPriceLvl16.Caption = "Price Lvl16"
            columnPriceLvl16.DefaultValue = 0
            columnPriceLvl16.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl16.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl16.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl16.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl16.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl16.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl16.ExtendedProperties.Add("Description", "Price Lvl16")
            columnPriceLvl16.ExtendedProperties.Add("Length", "5")
            columnPriceLvl16.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl16.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl16.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl16.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl16.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl16.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl16.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl16.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl16")
            Columns.Add(columnPriceLvl16)

            ' Level 17, ordinal 45. Not nullable, default 0.
            columnPriceLvl17 = New DataColumn("PriceLvl17", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl17.AllowDBNull = False
            columnPriceLvl17.Caption = "Price Lvl17"
            columnPriceLvl17.DefaultValue = 0
            columnPriceLvl17.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl17.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl17.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl17.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl17.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl17.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl17.ExtendedProperties.Add("Description", "Price Lvl17")
            columnPriceLvl17.ExtendedProperties.Add("Length", "5")
            columnPriceLvl17.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl17.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl17.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl17.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl17.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl17.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl17.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl17.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl17")
            Columns.Add(columnPriceLvl17)

            ' Level 18, ordinal 46. Not nullable, default 0.
            columnPriceLvl18 = New DataColumn("PriceLvl18", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl18.AllowDBNull = False
            columnPriceLvl18.Caption = "Price Lvl18"
            columnPriceLvl18.DefaultValue = 0
            columnPriceLvl18.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl18.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl18.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl18.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl18.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl18.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl18.ExtendedProperties.Add("Description", "Price Lvl18")
            columnPriceLvl18.ExtendedProperties.Add("Length", "5")
            columnPriceLvl18.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl18.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl18.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl18.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl18.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl18.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl18.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl18.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl18")
            Columns.Add(columnPriceLvl18)

            ' Level 19, ordinal 47. Not nullable, default 0.
            columnPriceLvl19 = New DataColumn("PriceLvl19", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl19.AllowDBNull = False
            columnPriceLvl19.Caption = "Price Lvl19"
            columnPriceLvl19.DefaultValue = 0
            columnPriceLvl19.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl19.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl19.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl19.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl19.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl19.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl19.ExtendedProperties.Add("Description", "Price Lvl19")
            columnPriceLvl19.ExtendedProperties.Add("Length", "5")
            columnPriceLvl19.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl19.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl19.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl19.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl19.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl19.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl19.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl19.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl19")
            Columns.Add(columnPriceLvl19)

            ' Level 20, ordinal 48.
            columnPriceLvl20 = New DataColumn("PriceLvl20", GetType(Decimal), "", MappingType.Element)
            ' Level 20 is the last level that refuses DBNull. The same property reads True from
            ' level 21 on.
            columnPriceLvl20.AllowDBNull = False
            columnPriceLvl20.Caption = "Price Lvl20"
            columnPriceLvl20.DefaultValue = 0
            columnPriceLvl20.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl20.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl20.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl20.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl20.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl20.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl20.ExtendedProperties.Add("Description", "Price Lvl20")
            columnPriceLvl20.ExtendedProperties.Add("Length", "5")
            columnPriceLvl20.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl20.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl20.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl20.ExtendedProperties.Add("AllowDBNulls", "false")
            columnPriceLvl20.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl20.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl20.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl20.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl20")
            Columns.Add(columnPriceLvl20)

            columnPriceLvl21 = New DataColumn("PriceLvl21", GetType(Decimal), "", MappingType.Element)
            ' From level 21 through 30, AllowDBNull is True, while the default of 0 stays the
            ' same. A new row still starts at 0, but DBNull can be stored later. Code that walks
            ' levels 1 to 30 must test for DBNull from level 21 upward: casting a DBNull level 21
            ' to Decimal throws InvalidCastException, while the same cast on levels 1 to 20 cannot
            ' meet DBNull in an added row.
            columnPriceLvl21.AllowDBNull = True
            columnPriceLvl21.Caption = "Price Lvl21"
            columnPriceLvl21.DefaultValue = 0
            columnPriceLvl21.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl21.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl21.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl21.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl21.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl21.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl21.ExtendedProperties.Add("Description", "Price Lvl21")
            columnPriceLvl21.ExtendedProperties.Add("Length", "5")
            columnPriceLvl21.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl21.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl21.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl21.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl21.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl21.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl21.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl21.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl21")
            ' Level 21 takes ordinal 49, the first nullable price level.
            Columns.Add(columnPriceLvl21)

            ' Level 22, ordinal 50.
            columnPriceLvl22 = New DataColumn("PriceLvl22", GetType(Decimal), "", MappingType.Element)
            ' Nullable like level 21. A fresh row still reads 0 here, so DBNull appears only where
            ' code writes it.
            columnPriceLvl22.AllowDBNull = True
            columnPriceLvl22.Caption = "Price Lvl22"
            columnPriceLvl22.DefaultValue = 0
            columnPriceLvl22.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl22.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl22.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl22.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl22.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl22.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl22.ExtendedProperties.Add("Description", "Price Lvl22")
            columnPriceLvl22.ExtendedProperties.Add("Length", "5")
            columnPriceLvl22.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl22.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl22.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl22.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl22.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl22.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl22.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl22.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl22")
            Columns.Add(columnPriceLvl22)

            ' Level 23, ordinal 51. A filter or computed column can read it as IsNull(PriceLvl23,
            ' 0) to treat a stored DBNull as zero, since a plain comparison such as "PriceLvl23 >
            ' 0" is not true for a DBNull row.
            columnPriceLvl23 = New DataColumn("PriceLvl23", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl23.AllowDBNull = True
            columnPriceLvl23.Caption = "Price Lvl23"
            columnPriceLvl23.DefaultValue = 0
            columnPriceLvl23.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl23.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl23.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl23.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl23.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl23.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl23.ExtendedProperties.Add("Description", "Price Lvl23")
            columnPriceLvl23.ExtendedProperties.Add("Length", "5")
            columnPriceLvl23.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl23.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl23.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl23.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl23.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl23.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl23.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl23.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl23")
            Columns.Add(columnPriceLvl23)

            ' Level 24, ordinal 52. Nullable, default 0.
            columnPriceLvl24 = New DataColumn("PriceLvl24", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl24.AllowDBNull = True
            columnPriceLvl24.Caption = "Price Lvl24"
            columnPriceLvl24.DefaultValue = 0
            columnPriceLvl24.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl24.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl24.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl24.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl24.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl24.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl24.ExtendedProperties.Add("Description", "Price Lvl24")
            columnPriceLvl24.ExtendedProperties.Add("Length", "5")
            columnPriceLvl24.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl24.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl24.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl24.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl24.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl24.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl24.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl24.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl24")
            Columns.Add(columnPriceLvl24)

            ' Level 25, ordinal 53. Nullable, default 0.
            columnPriceLvl25 = New DataColumn("PriceLvl25", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl25.AllowDBNull = True
            columnPriceLvl25.Caption = "Price Lvl25"
            columnPriceLvl25.DefaultValue = 0
            columnPriceLvl25.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl25.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl25.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl25.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl25.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl25.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl25.ExtendedProperties.Add("Description", "Price Lvl25")
            columnPriceLvl25.ExtendedProperties.Add("Length", "5")
            columnPriceLvl25.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl25.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl25.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl25.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl25.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl25.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl25.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl25.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl25")
            Columns.Add(columnPriceLvl25)

            ' Level 26, ordinal 54. Nullable, default 0.
            columnPriceLvl26 = New DataColumn("PriceLvl26", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl26.AllowDBNull = True
            columnPriceLvl26.Caption = "Price Lvl26"
            columnPriceLvl26.DefaultValue = 0
            columnPriceLvl26.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl26.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl26.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl26.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl26.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl26.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl26.ExtendedProperties.Add("Description", "Price Lvl26")
            columnPriceLvl26.ExtendedProperties.Add("Length", "5")
            columnPriceLvl26.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl26.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl26.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl26.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl26.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl26.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl26.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl26.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl26")
            Columns.Add(columnPriceLvl26)

            ' Level 27, ordinal 55. Nullable, default 0.
            columnPriceLvl27 = New DataColumn("PriceLvl27", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl27.AllowDBNull = True
            columnPriceLvl27.Caption = "Price Lvl27"
            columnPriceLvl27.DefaultValue = 0
            columnPriceLvl27.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl27.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl27.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl27.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl27.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl27.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl27.ExtendedProperties.Add("Description", "Price Lvl27")
            columnPriceLvl27.ExtendedProperties.Add("Length", "5")
            columnPriceLvl27.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl27.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl27.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl27.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl27.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl27.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl27.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl27.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl27")
            Columns.Add(columnPriceLvl27)

            ' Level 28, ordinal 56. Nullable, default 0.
            columnPriceLvl28 = New DataColumn("PriceLvl28", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl28.AllowDBNull = True
            columnPriceLvl28.Caption = "Price Lvl28"
            columnPriceLvl28.DefaultValue = 0
            columnPriceLvl28.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl28.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl28.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl28.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl28.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl28.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl28.ExtendedProperties.Add("Description", "Price Lvl28")
            columnPriceLvl28.ExtendedProperties.Add("Length", "5")
            columnPriceLvl28.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl28.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl28.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl28.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl28.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl28.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl28.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl28.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl28")
            Columns.Add(columnPriceLvl28)

            ' Level 29, ordinal 57. Nullable, default 0.
            columnPriceLvl29 = New DataColumn("PriceLvl29", GetType(Decimal), "", MappingType.Element)
            columnPriceLvl29.AllowDBNull = True
            columnPriceLvl29.Caption = "Price Lvl29"
            columnPriceLvl29.DefaultValue = 0
            columnPriceLvl29.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl29.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl29.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl29.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl29.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl29.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl29.ExtendedProperties.Add("Description", "Price Lvl29")
            columnPriceLvl29.ExtendedProperties.Add("Length", "5")
            columnPriceLvl29.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl29.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl29.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl29.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl29.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl29.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl29.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl29.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl29")
            Columns.Add(columnPriceLvl29)

            columnPriceLvl30 = New DataColumn("PriceLvl30", GetType(Decimal), "", MappingType.Element)
            ' The last price level is nullable too, so ten of the thirty levels, 21 to 30, may
            ' hold DBNull.
            columnPriceLvl30.AllowDBNull = True
            columnPriceLvl30.Caption = "Price Lvl30"
            columnPriceLvl30.DefaultValue = 0
            columnPriceLvl30.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnPriceLvl30.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnPriceLvl30.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnPriceLvl30.ExtendedProperties.Add("IsKey", "false")
            columnPriceLvl30.ExtendedProperties.Add("ReadOnly", "false")
            columnPriceLvl30.ExtendedProperties.Add("DeklaritType", "int")
            columnPriceLvl30.ExtendedProperties.Add("Description", "Price Lvl30")
            columnPriceLvl30.ExtendedProperties.Add("Length", "5")
            columnPriceLvl30.ExtendedProperties.Add("Decimals", "2")
            columnPriceLvl30.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnPriceLvl30.ExtendedProperties.Add("DomainType", "PriceType")
            columnPriceLvl30.ExtendedProperties.Add("AllowDBNulls", "true")
            columnPriceLvl30.ExtendedProperties.Add("IsInReader", "true")
            columnPriceLvl30.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnPriceLvl30.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnPriceLvl30.ExtendedProperties.Add("Deklarit.InternalName", "PriceLvl30")
            Columns.Add(columnPriceLvl30)

            ' Not nullable and defaulting to True, this is the only Boolean here that starts True.
            ' A new product counts as weight-based until code clears the flag.
            columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(Boolean), "", MappingType.Element)
            columnProductWeightBased.AllowDBNull = False
            columnProductWeightBased.Caption = "Product Weight Based"
            columnProductWeightBased.DefaultValue = True
            columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductWeightBased.ExtendedProperties.Add("IsKey", "false")
            columnProductWeightBased.ExtendedProperties.Add("ReadOnly", "false")
            columnProductWeightBased.ExtendedProperties.Add("DeklaritType", "boolean")
            columnProductWeightBased.ExtendedProperties.Add("Description", "Product Weight Based")
            columnProductWeightBased.ExtendedProperties.Add("Length", "1")
            columnProductWeightBased.ExtendedProperties.Add("Decimals", "0")
            columnProductWeightBased.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnProductWeightBased.ExtendedProperties.Add("DomainType", "BooleanType")
            columnProductWeightBased.ExtendedProperties.Add("AllowDBNulls", "false")
            columnProductWeightBased.ExtendedProperties.Add("IsInReader", "true")
            columnProductWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeightBased")
            ' Ordinal 59.
            Columns.Add(columnProductWeightBased)

            ' Optional, with a default of 0. A new row reads 0 rather than DBNull, while DBNull
            ' can still be stored later.
            columnProductWeight = New DataColumn("ProductWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            columnProductWeight.AllowDBNull = True
            columnProductWeight.Caption = "Product Weight"
            ' As with the price levels, the Integer 0 becomes Decimal 0 for this column, so a new
            ' row reads a weight of 0 even though ProductWeightBased starts True.
            columnProductWeight.DefaultValue = 0
            columnProductWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductWeight.ExtendedProperties.Add("IsKey", "false")
            columnProductWeight.ExtendedProperties.Add("ReadOnly", "false")
            columnProductWeight.ExtendedProperties.Add("DeklaritType", "int")
            columnProductWeight.ExtendedProperties.Add("Description", "Product Weight")
            columnProductWeight.ExtendedProperties.Add("Length", "5")
            columnProductWeight.ExtendedProperties.Add("Decimals", "2")
            columnProductWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductWeight.ExtendedProperties.Add("IsInReader", "true")
            columnProductWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductWeight.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeight")
            ' Ordinal 60.
            Columns.Add(columnProductWeight)

            ' Nullable with a DBNull default, so a new row has no value at all. Readers must
            ' handle DBNull as well as True and False.
            columnProductOrderWarn = New DataColumn("ProductOrderWarn", GetType(Boolean), "", MappingType.Element)
            ' Of the four Boolean columns, this is the only one whose default is DBNull. Casting a
            ' fresh row's value with CBool or DirectCast throws InvalidCastException until a value
            ' is written.
            columnProductOrderWarn.AllowDBNull = True
            columnProductOrderWarn.Caption = "Product Order Warn"
            columnProductOrderWarn.DefaultValue = System.Convert.DBNull
            columnProductOrderWarn.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductOrderWarn.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductOrderWarn.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductOrderWarn.ExtendedProperties.Add("IsKey", "false")
            columnProductOrderWarn.ExtendedProperties.Add("ReadOnly", "false")
            columnProductOrderWarn.ExtendedProperties.Add("DeklaritType", "boolean")
            columnProductOrderWarn.ExtendedProperties.Add("Description", "Product Order Warn")
            columnProductOrderWarn.ExtendedProperties.Add("Length", "1")
            columnProductOrderWarn.ExtendedProperties.Add("Decimals", "0")
            columnProductOrderWarn.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductOrderWarn.ExtendedProperties.Add("IsInReader", "true")
            columnProductOrderWarn.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductOrderWarn.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductOrderWarn.ExtendedProperties.Add("Deklarit.InternalName", "ProductOrderWarn")
            ' Ordinal 61. While the value is DBNull, WriteXml writes no ProductOrderWarn element
            ' for the row.
            Columns.Add(columnProductOrderWarn)

            ' Capped at 20 characters, shorter than the other custom text columns.
            columnProductCustomText1 = New DataColumn("ProductCustomText1", GetType(String), "", MappingType.Element)
            columnProductCustomText1.AllowDBNull = True
            columnProductCustomText1.Caption = "Product Custom Text1"
            columnProductCustomText1.MaxLength = 20
            columnProductCustomText1.DefaultValue = System.Convert.DBNull
            columnProductCustomText1.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCustomText1.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCustomText1.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCustomText1.ExtendedProperties.Add("IsKey", "false")
            columnProductCustomText1.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCustomText1.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductCustomText1.ExtendedProperties.Add("Description", "Product Custom Text1")
            columnProductCustomText1.ExtendedProperties.Add("Length", "20")
            columnProductCustomText1.ExtendedProperties.Add("Decimals", "0")
            columnProductCustomText1.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCustomText1.ExtendedProperties.Add("IsInReader", "true")
            columnProductCustomText1.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCustomText1.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCustomText1.ExtendedProperties.Add("Deklarit.InternalName", "ProductCustomText1")
            ' Ordinal 62.
            Columns.Add(columnProductCustomText1)

            ' Unlike the other custom text columns, this one has no MaxLength. The table accepts
            ' text of any length, and the metadata "Length" of 500 is not checked here.
            columnProductCustomText2 = New DataColumn("ProductCustomText2", GetType(String), "", System.Data.MappingType.Element)
            ' A 1,000-character value is stored here without complaint, while the same text in
            ' ProductCustomText1 or ProductCustomText3 would be rejected.
            columnProductCustomText2.AllowDBNull = True
            columnProductCustomText2.Caption = "Product Custom Text2"
            columnProductCustomText2.DefaultValue = System.Convert.DBNull
            columnProductCustomText2.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCustomText2.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCustomText2.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCustomText2.ExtendedProperties.Add("IsKey", "false")
            columnProductCustomText2.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCustomText2.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductCustomText2.ExtendedProperties.Add("Description", "Product Custom Text2")
            columnProductCustomText2.ExtendedProperties.Add("Length", "500")
            columnProductCustomText2.ExtendedProperties.Add("Decimals", "0")
            columnProductCustomText2.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCustomText2.ExtendedProperties.Add("IsInReader", "true")
            columnProductCustomText2.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCustomText2.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCustomText2.ExtendedProperties.Add("Deklarit.InternalName", "ProductCustomText2")
            ' Ordinal 63.
            Columns.Add(columnProductCustomText2)

            ' Custom texts 3 to 5 are each capped at 50 characters and are optional.
            columnProductCustomText3 = New DataColumn("ProductCustomText3", GetType(String), "", MappingType.Element)
            columnProductCustomText3.AllowDBNull = True
            columnProductCustomText3.Caption = "Product Custom Text3"
            columnProductCustomText3.MaxLength = 50
            columnProductCustomText3.DefaultValue = System.Convert.DBNull
            columnProductCustomText3.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCustomText3.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCustomText3.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCustomText3.ExtendedProperties.Add("IsKey", "false")
            columnProductCustomText3.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCustomText3.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductCustomText3.ExtendedProperties.Add("Description", "Product Custom Text3")
            columnProductCustomText3.ExtendedProperties.Add("Length", "50")
            columnProductCustomText3.ExtendedProperties.Add("Decimals", "0")
            columnProductCustomText3.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCustomText3.ExtendedProperties.Add("IsInReader", "true")
            columnProductCustomText3.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCustomText3.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCustomText3.ExtendedProperties.Add("Deklarit.InternalName", "ProductCustomText3")
            ' Ordinal 64.
            Columns.Add(columnProductCustomText3)

            columnProductCustomText4 = New DataColumn("ProductCustomText4", GetType(String), "", MappingType.Element)
            columnProductCustomText4.AllowDBNull = True
            columnProductCustomText4.Caption = "Product Custom Text4"
            columnProductCustomText4.MaxLength = 50
            columnProductCustomText4.DefaultValue = System.Convert.DBNull
            columnProductCustomText4.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCustomText4.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCustomText4.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCustomText4.ExtendedProperties.Add("IsKey", "false")
            columnProductCustomText4.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCustomText4.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductCustomText4.ExtendedProperties.Add("Description", "Product Custom Text4")
            columnProductCustomText4.ExtendedProperties.Add("Length", "50")
            columnProductCustomText4.ExtendedProperties.Add("Decimals", "0")
            columnProductCustomText4.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCustomText4.ExtendedProperties.Add("IsInReader", "true")
            columnProductCustomText4.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCustomText4.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCustomText4.ExtendedProperties.Add("Deklarit.InternalName", "ProductCustomText4")
            ' Ordinal 65.
            Columns.Add(columnProductCustomText4)

            columnProductCustomText5 = New DataColumn("ProductCustomText5", GetType(String), "", MappingType.Element)
            columnProductCustomText5.AllowDBNull = True
            columnProductCustomText5.Caption = "Product Custom Text5"
            columnProductCustomText5.MaxLength = 50
            columnProductCustomText5.DefaultValue = System.Convert.DBNull
            columnProductCustomText5.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCustomText5.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCustomText5.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCustomText5.ExtendedProperties.Add("IsKey", "false")
            columnProductCustomText5.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCustomText5.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductCustomText5.ExtendedProperties.Add("Description", "Product Custom Text5")
            columnProductCustomText5.ExtendedProperties.Add("Length", "50")
            columnProductCustomText5.ExtendedProperties.Add("Decimals", "0")
            columnProductCustomText5.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCustomText5.ExtendedProperties.Add("IsInReader", "true")
            columnProductCustomText5.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCustomText5.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCustomText5.ExtendedProperties.Add("Deklarit.InternalName", "ProductCustomText5")
            ' Ordinal 66.
            Columns.Add(columnProductCustomText5)

            ' Replacement codes share the PLU code's 16-character limit. Nothing in this table
            ' requires them to match an existing PLU code.
            columnProductReplacementCode1 = New DataColumn("ProductReplacementCode1", GetType(String), "", MappingType.Element)
            columnProductReplacementCode1.AllowDBNull = True
            columnProductReplacementCode1.Caption = "Product Replacement Code1"
            ' With the same 16-character cap as ProductPLUCode, any PLU code the table accepts
            ' also fits here, and a 17-character value is rejected in both places.
            columnProductReplacementCode1.MaxLength = 16
            columnProductReplacementCode1.DefaultValue = System.Convert.DBNull
            columnProductReplacementCode1.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductReplacementCode1.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductReplacementCode1.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductReplacementCode1.ExtendedProperties.Add("IsKey", "false")
            columnProductReplacementCode1.ExtendedProperties.Add("ReadOnly", "false")
            columnProductReplacementCode1.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductReplacementCode1.ExtendedProperties.Add("Description", "Product Replacement Code1")
            columnProductReplacementCode1.ExtendedProperties.Add("Length", "16")
            columnProductReplacementCode1.ExtendedProperties.Add("Decimals", "0")
            columnProductReplacementCode1.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductReplacementCode1.ExtendedProperties.Add("IsInReader", "true")
            columnProductReplacementCode1.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductReplacementCode1.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductReplacementCode1.ExtendedProperties.Add("Deklarit.InternalName", "ProductReplacementCode1")
            ' Ordinal 67.
            Columns.Add(columnProductReplacementCode1)

            ' Same rules as the first replacement code: optional and at most 16 characters.
            columnProductReplacementCode2 = New DataColumn("ProductReplacementCode2", GetType(String), "", MappingType.Element)
            columnProductReplacementCode2.AllowDBNull = True
            columnProductReplacementCode2.Caption = "Product Replacement Code2"
            columnProductReplacementCode2.MaxLength = 16
            columnProductReplacementCode2.DefaultValue = System.Convert.DBNull
            columnProductReplacementCode2.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductReplacementCode2.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductReplacementCode2.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductReplacementCode2.ExtendedProperties.Add("IsKey", "false")
            columnProductReplacementCode2.ExtendedProperties.Add("ReadOnly", "false")
            columnProductReplacementCode2.ExtendedProperties.Add("DeklaritType", "svchar")
            columnProductReplacementCode2.ExtendedProperties.Add("Description", "Product Replacement Code2")
            columnProductReplacementCode2.ExtendedProperties.Add("Length", "16")
            columnProductReplacementCode2.ExtendedProperties.Add("Decimals", "0")
            columnProductReplacementCode2.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductReplacementCode2.ExtendedProperties.Add("IsInReader", "true")
            columnProductReplacementCode2.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductReplacementCode2.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductReplacementCode2.ExtendedProperties.Add("Deklarit.InternalName", "ProductReplacementCode2")
            ' Ordinal 68.
            Columns.Add(columnProductReplacementCode2)

            ' Optional, starting as DBNull, which means no quantity is recorded rather than zero.
            ' The Decimal type keeps fractional quantities such as 2.5 exactly.
            columnProductCurrentQTY = New DataColumn("ProductCurrentQTY", GetType(Decimal), "", MappingType.Element)
            columnProductCurrentQTY.AllowDBNull = True
            columnProductCurrentQTY.Caption = "Product Current QTY"
            ' In an ascending DataView sort on this column, rows holding DBNull come before rows
            ' holding 0, so "no quantity" and "zero quantity" stay apart in sorted output as well.
            columnProductCurrentQTY.DefaultValue = System.Convert.DBNull
            columnProductCurrentQTY.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCurrentQTY.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCurrentQTY.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCurrentQTY.ExtendedProperties.Add("IsKey", "false")
            columnProductCurrentQTY.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCurrentQTY.ExtendedProperties.Add("DeklaritType", "int")
            columnProductCurrentQTY.ExtendedProperties.Add("Description", "Product Current QTY")
            columnProductCurrentQTY.ExtendedProperties.Add("Length", "5")
            columnProductCurrentQTY.ExtendedProperties.Add("Decimals", "2")
            columnProductCurrentQTY.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCurrentQTY.ExtendedProperties.Add("IsInReader", "true")
            columnProductCurrentQTY.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCurrentQTY.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCurrentQTY.ExtendedProperties.Add("Deklarit.InternalName", "ProductCurrentQTY")
            ' Ordinal 69, the second-to-last column.
            Columns.Add(columnProductCurrentQTY)

            ' Same rules as the current quantity: DBNull is distinct from 0, and no rounding is
            ' applied despite the metadata "Decimals" of 2.
            columnProductCurrentWeight = New DataColumn("ProductCurrentWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            columnProductCurrentWeight.AllowDBNull = True
            columnProductCurrentWeight.Caption = "Product Current Weight"
            columnProductCurrentWeight.DefaultValue = System.Convert.DBNull
            columnProductCurrentWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnProductCurrentWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnProductCurrentWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnProductCurrentWeight.ExtendedProperties.Add("IsKey", "false")
            columnProductCurrentWeight.ExtendedProperties.Add("ReadOnly", "false")
            columnProductCurrentWeight.ExtendedProperties.Add("DeklaritType", "int")
            columnProductCurrentWeight.ExtendedProperties.Add("Description", "Product Current Weight")
            columnProductCurrentWeight.ExtendedProperties.Add("Length", "5")
            columnProductCurrentWeight.ExtendedProperties.Add("Decimals", "2")
            columnProductCurrentWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            columnProductCurrentWeight.ExtendedProperties.Add("IsInReader", "true")
            columnProductCurrentWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnProductCurrentWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnProductCurrentWeight.ExtendedProperties.Add("Deklarit.InternalName", "ProductCurrentWeight")
            Columns.Add(columnProductCurrentWeight)

            ' The key must be set after the Columns.Add of columnProductID. A primary key may only
            ' name columns that already belong to this table, and naming a column that is not yet
            ' added throws ArgumentException. With the key in place, Rows.Find(id) can locate a
            ' product by its ID. Without it, Find throws MissingPrimaryKeyException. The key also
            ' keeps the column non-nullable and unique, matching the settings made on it earlier.
            Me.PrimaryKey = New DataColumn() {columnProductID}
            ' These table-level keys are added once. The ExtendedProperties collection is a
            ' Hashtable, so adding any of these keys a second time throws ArgumentException. The
            ' same applies to every ExtendedProperties.Add in this method.
            Me.ExtendedProperties.Add("ParentLvl", "")
            ' LevelName and Description are table-level entries in Me.ExtendedProperties, a
            ' collection separate from each column's, so this Description key does not clash with
            ' the 71 column-level Description entries.
            Me.ExtendedProperties.Add("LevelName", "Product")
            ' Both table-level entries hold "Product", but they are independent strings. Changing
            ' either one leaves the other, and the table's TableName, as they are.
            Me.ExtendedProperties.Add("Description", "Product")
            ' This value is the text "True" with a capital T, while the column entries above use
            ' lowercase "true" and "false". All values are stored as strings, so a case-sensitive
            ' comparison treats the two spellings as different.
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")

        End Sub


    End Class

End Class
