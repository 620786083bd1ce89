' Defines the schema of an order-line table that belongs to an orders DataSet. InitClass creates
' each column with its CLR type, nullability, caption, length limit and default, and tags it with
' string metadata in ExtendedProperties. It then adds the columns to the table in a fixed order.
' Once every column belongs to the table, it sets the composite primary key on OrderID and
' ProductID and records table-level metadata. The table enforces only the DataColumn settings and
' the key. The metadata strings are inert until some consumer reads them. InitClass must run once
' per table instance, because a second run repeats names and keys that are already registered.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Partial Public Class OrdersDataSet
    Inherits DataSet
    
    Partial Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable
        

        ''' <summary>
        ''' Builds the whole column set in one pass. Each block creates a column, sets its
        ''' constraints, caption and default, attaches metadata, and adds it to Columns. Each
        ''' column's ordinal is its position among the Add calls, so inserting or moving a block
        ''' shifts the ordinal of every column after it. A second call on the same instance fails at
        ''' the first Columns.Add, because a column named OrderID is already present. After this
        ''' runs, a new row needs nine values assigned before Rows.Add accepts it. Setting only
        ''' OrderID 1001 and ProductID 7 still fails with NoNullAllowedException.
        ''' </summary>
        Public Sub InitClass()
            ' The empty expression makes this a stored column, not a computed one, and
            ' MappingType.Element writes it as a child element in XML output. No DefaultValue is
            ' set, so NewRow leaves DBNull here, and the value must be filled in before the row is
            ' added.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
            ' The null ban is checked when a row is added to the table, and whenever an attached
            ' row's value is set to DBNull. Either case raises NoNullAllowedException. The primary
            ' key set at the end imposes the same rule again.
            Me.columnOrderID.AllowDBNull = false
            Me.columnOrderID.Caption = "Order ID"
            ' Every ExtendedProperties value here is a String, so "true" reads back as text rather
            ' than a Boolean, and a consumer must compare strings. PropertyCollection.Add rejects
            ' a key that is already present, so each key can appear only once per column.
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "true")
            ' This entry is metadata only. DataColumn.ReadOnly is never set in this method, so the
            ' table itself still accepts edits to OrderID. Only code that reads this entry would
            ' treat the column as locked.
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            ' Length and Decimals are descriptive strings that the DataColumn ignores. What the
            ' column accepts is the full Int32 range, so a value such as 123456 is stored even
            ' though the Length entry says 5.
            Me.columnOrderID.ExtendedProperties.Add("Length", "5")
            Me.columnOrderID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            Me.Columns.Add(Me.columnOrderID)
            ' ProductID is the second half of the composite key. Its explicit DBNull default
            ' combines with AllowDBNull false, so every new row starts out invalid until a product
            ' id is assigned. Its metadata marks it "ReadOnly" false, unlike OrderID, but the
            ' DataColumn treats the two the same.
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductID.AllowDBNull = false
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = DBNull.Value
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductID.ExtendedProperties.Add("IsKey", "true")
            Me.columnProductID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
            Me.columnProductID.ExtendedProperties.Add("Length", "5")
            Me.columnProductID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            Me.Columns.Add(Me.columnProductID)
            ' MaxLength 16 is enforced by the table. Assigning a 17-character string raises
            ' ArgumentException, so here the Length metadata and the real limit agree. The column
            ' is nullable, so leaving it unset is allowed.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = true
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = DBNull.Value
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            Me.columnProductPLUCode.ExtendedProperties.Add("Length", "16")
            Me.columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            Me.Columns.Add(Me.columnProductPLUCode)
            ' No MaxLength is set here, so the table accepts strings of any length even though the
            ' Length metadata says 500. A 600-character value is stored without error.
            ' PriceChangeReason and OrderItemNote follow the same pattern.
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.AllowDBNull = true
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = DBNull.Value
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            Me.columnProductDescription.ExtendedProperties.Add("Length", "500")
            Me.columnProductDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            Me.Columns.Add(Me.columnProductDescription)
            ' The pattern repeats: nullable, limited to 20 characters by MaxLength, and marked
            ' read-only in metadata only. The table accepts edits to this column like any other.
            Me.columnCyhperType = New DataColumn("CyhperType", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCyhperType.AllowDBNull = true
            Me.columnCyhperType.Caption = "Cyhper Type"
            Me.columnCyhperType.MaxLength = 20
            Me.columnCyhperType.DefaultValue = DBNull.Value
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCyhperType.ExtendedProperties.Add("IsKey", "false")
            Me.columnCyhperType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCyhperType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCyhperType.ExtendedProperties.Add("Description", "Cyhper Type")
            Me.columnCyhperType.ExtendedProperties.Add("Length", "20")
            Me.columnCyhperType.ExtendedProperties.Add("Decimals", "0")
            Me.columnCyhperType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.InternalName", "CyhperType")
            Me.Columns.Add(Me.columnCyhperType)
            ' The caption differs from the column name. Caption is display text only. Lookups by
            ' name, expressions and XML element names all use ColumnName, so renaming the caption
            ' does not affect code that reads the column.
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyTypeDesc.AllowDBNull = true
            Me.columnCompanyTypeDesc.Caption = "Company Type"
            Me.columnCompanyTypeDesc.MaxLength = 50
            Me.columnCompanyTypeDesc.DefaultValue = DBNull.Value
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Description", "Company Type")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            Me.Columns.Add(Me.columnCompanyTypeDesc)
            ' This column and the next one share the same settings: nullable, a MaxLength of 50,
            ' DBNull default, and metadata-only read-only flags. A 51-character value raises
            ' ArgumentException.
            Me.columnProductType = New DataColumn("ProductType", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductType.AllowDBNull = true
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.MaxLength = 50
            Me.columnProductType.DefaultValue = DBNull.Value
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductType.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductType.ExtendedProperties.Add("Description", "Product Type")
            Me.columnProductType.ExtendedProperties.Add("Length", "50")
            Me.columnProductType.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.InternalName", "ProductType")
            Me.Columns.Add(Me.columnProductType)
            ' Same constraints as ProductType: a 50-character limit enforced by MaxLength, and
            ' nulls allowed.
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductPackaging.AllowDBNull = true
            Me.columnProductPackaging.Caption = "Product Packaging"
            Me.columnProductPackaging.MaxLength = 50
            Me.columnProductPackaging.DefaultValue = DBNull.Value
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPackaging.ExtendedProperties.Add("Description", "Product Packaging")
            Me.columnProductPackaging.ExtendedProperties.Add("Length", "50")
            Me.columnProductPackaging.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPackaging.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackaging")
            Me.Columns.Add(Me.columnProductPackaging)
            ' The CLR type is Decimal, even though the metadata type string says "int" with two
            ' decimals. DataColumn applies no scale, so a value such as 3.456 is kept as 3.456
            ' rather than rounded to two places.
            Me.columnProductCost = New DataColumn("ProductCost", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnProductCost.AllowDBNull = true
            Me.columnProductCost.Caption = "Product Cost"
            Me.columnProductCost.DefaultValue = DBNull.Value
            Me.columnProductCost.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductCost.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductCost.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductCost.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductCost.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductCost.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductCost.ExtendedProperties.Add("Description", "Product Cost")
            Me.columnProductCost.ExtendedProperties.Add("Length", "5")
            Me.columnProductCost.ExtendedProperties.Add("Decimals", "2")
            Me.columnProductCost.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductCost.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnProductCost.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductCost.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductCost.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductCost.ExtendedProperties.Add("Deklarit.InternalName", "ProductCost")
            Me.Columns.Add(Me.columnProductCost)
            ' A nullable Boolean has three states: True, False and DBNull. Converting a DBNull
            ' cell straight to Boolean raises InvalidCastException, so callers must test IsNull
            ' before reading.
            Me.columnProductTax = New DataColumn("ProductTax", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnProductTax.AllowDBNull = true
            Me.columnProductTax.Caption = "Product Tax"
            Me.columnProductTax.DefaultValue = DBNull.Value
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductTax.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductTax.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductTax.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductTax.ExtendedProperties.Add("Description", "Product Tax")
            Me.columnProductTax.ExtendedProperties.Add("Length", "1")
            Me.columnProductTax.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductTax.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductTax.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnProductTax.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.InternalName", "ProductTax")
            Me.Columns.Add(Me.columnProductTax)
            ' The column is required, yet its default is DBNull, so nothing fills it in
            ' automatically. Each new row must be set to True or False explicitly before it is
            ' added.
            Me.columnOrderItemWeightBased = New DataColumn("OrderItemWeightBased", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeightBased.AllowDBNull = false
            Me.columnOrderItemWeightBased.Caption = "Order Item Weight Based"
            Me.columnOrderItemWeightBased.DefaultValue = DBNull.Value
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Description", "Order Item Weight Based")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Length", "1")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeightBased")
            Me.Columns.Add(Me.columnOrderItemWeightBased)
            ' A required string with a real 50-character limit. Both the null ban and MaxLength
            ' are enforced by the table, so a missing value and an over-long value fail at
            ' different points: the first on Rows.Add, the second on assignment.
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderItemType.AllowDBNull = false
            Me.columnOrderItemType.Caption = "Order Item Type"
            Me.columnOrderItemType.MaxLength = 50
            Me.columnOrderItemType.DefaultValue = DBNull.Value
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemType.ExtendedProperties.Add("Description", "Order Item Type")
            Me.columnOrderItemType.ExtendedProperties.Add("Length", "50")
            Me.columnOrderItemType.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemType.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemType")
            Me.Columns.Add(Me.columnOrderItemType)
            ' The unit price is required and stored as Decimal without a scale limit. It sits next
            ' to ItemQuantity, but no column expression links the two to the total columns below.
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemUnitPrice.AllowDBNull = false
            Me.columnItemUnitPrice.Caption = "Item Unit Price"
            Me.columnItemUnitPrice.DefaultValue = DBNull.Value
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Description", "Item Unit Price")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Length", "5")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnItemUnitPrice.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemUnitPrice")
            Me.Columns.Add(Me.columnItemUnitPrice)
            ' Required, like the unit price, and with a DBNull default, so it must be assigned on
            ' every new row. The nullable OrderItemQuantity further down is a separate column with
            ' no link to this one.
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemQuantity.AllowDBNull = false
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = DBNull.Value
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemQuantity.ExtendedProperties.Add("Description", "Item Quantity")
            Me.columnItemQuantity.ExtendedProperties.Add("Length", "5")
            Me.columnItemQuantity.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemQuantity.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "ItemQuantity")
            Me.Columns.Add(Me.columnItemQuantity)
            ' The expression is empty, so the table does not derive this total from price and
            ' quantity. A unit price of 2.50 and a quantity of 4 leave this column at DBNull
            ' unless the code filling the row writes 10.00 itself.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemTotalPrice.AllowDBNull = true
            Me.columnItemTotalPrice.Caption = "Item Total Price"
            Me.columnItemTotalPrice.DefaultValue = DBNull.Value
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Description", "Item Total Price")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Length", "5")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnItemTotalPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemTotalPrice")
            Me.Columns.Add(Me.columnItemTotalPrice)
            ' The column name keeps a lowercase t, and XML output uses exactly that spelling. The
            ' caption "Itemtotal Cost" also differs from the Description metadata. Like
            ' ItemTotalPrice, it is stored rather than computed, and nullable.
            Me.columnItemtotalCost = New DataColumn("ItemtotalCost", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemtotalCost.AllowDBNull = true
            Me.columnItemtotalCost.Caption = "Itemtotal Cost"
            Me.columnItemtotalCost.DefaultValue = DBNull.Value
            Me.columnItemtotalCost.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemtotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemtotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemtotalCost.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemtotalCost.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemtotalCost.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemtotalCost.ExtendedProperties.Add("Description", "Item Total Cost")
            Me.columnItemtotalCost.ExtendedProperties.Add("Length", "5")
            Me.columnItemtotalCost.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemtotalCost.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnItemtotalCost.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnItemtotalCost.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemtotalCost.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemtotalCost.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemtotalCost.ExtendedProperties.Add("Deklarit.InternalName", "ItemtotalCost")
            Me.Columns.Add(Me.columnItemtotalCost)
            ' The Double literal 0R is converted to the column's Decimal type when DefaultValue is
            ' assigned, so NewRow yields 0 here instead of DBNull. This is the only nullable
            ' column in the table with a non-null default. Code that checks IsNull to detect "no
            ' weight entered" will therefore see 0 instead.
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeight.AllowDBNull = true
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = 0R
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Length", "5")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DomainType", "WeightType")
            Me.columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
            Me.Columns.Add(Me.columnOrderItemWeight)
            ' A nullable Decimal kept separate from the required ItemQuantity. The table neither
            ' copies nor compares values between the two columns.
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemQuantity.AllowDBNull = true
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = DBNull.Value
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Description", "Order Item Quantity")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Length", "5")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemQuantity")
            Me.Columns.Add(Me.columnOrderItemQuantity)
            ' A required Boolean with a DBNull default, so each row must be given True or False
            ' explicitly before Rows.Add succeeds.
            Me.columnProductPick = New DataColumn("ProductPick", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnProductPick.AllowDBNull = false
            Me.columnProductPick.Caption = "Product Pick"
            Me.columnProductPick.DefaultValue = DBNull.Value
            Me.columnProductPick.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPick.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPick.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPick.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPick.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductPick.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductPick.ExtendedProperties.Add("Description", "Product Pick")
            Me.columnProductPick.ExtendedProperties.Add("Length", "1")
            Me.columnProductPick.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPick.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductPick.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnProductPick.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductPick.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPick.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPick.ExtendedProperties.Add("Deklarit.InternalName", "ProductPick")
            Me.Columns.Add(Me.columnProductPick)
            ' Required and unlimited in length, since no MaxLength is set despite the Length 500
            ' metadata. Because nulls are banned and the default is DBNull, every row needs some
            ' value here before it can join the table.
            Me.columnPriceChangeReason = New DataColumn("PriceChangeReason", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnPriceChangeReason.AllowDBNull = false
            Me.columnPriceChangeReason.Caption = "Price Change Reason"
            Me.columnPriceChangeReason.DefaultValue = DBNull.Value
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("IsKey", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Description", "Price Change Reason")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Length", "500")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Decimals", "0")
            Me.columnPriceChangeReason.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnPriceChangeReason.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.InternalName", "PriceChangeReason")
            Me.Columns.Add(Me.columnPriceChangeReason)
            ' Required like PriceChangeReason, with the Length 2000 metadata likewise not
            ' enforced, because MaxLength is left unset.
            Me.columnOrderItemNote = New DataColumn("OrderItemNote", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderItemNote.AllowDBNull = false
            Me.columnOrderItemNote.Caption = "Order Item Note"
            Me.columnOrderItemNote.DefaultValue = DBNull.Value
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemNote.ExtendedProperties.Add("Description", "Order Item Note")
            Me.columnOrderItemNote.ExtendedProperties.Add("Length", "2000")
            Me.columnOrderItemNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemNote.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemNote")
            Me.Columns.Add(Me.columnOrderItemNote)
            ' Of the required columns, this is the only one whose default is not DBNull, so NewRow
            ' yields False and the row passes the null check without any assignment here.
            Me.columnInPickingList = New DataColumn("InPickingList", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnInPickingList.AllowDBNull = false
            Me.columnInPickingList.Caption = "In Picking List"
            Me.columnInPickingList.DefaultValue = false
            Me.columnInPickingList.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnInPickingList.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnInPickingList.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnInPickingList.ExtendedProperties.Add("IsKey", "false")
            Me.columnInPickingList.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnInPickingList.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnInPickingList.ExtendedProperties.Add("Description", "In Picking List")
            Me.columnInPickingList.ExtendedProperties.Add("Length", "1")
            Me.columnInPickingList.ExtendedProperties.Add("Decimals", "0")
            Me.columnInPickingList.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnInPickingList.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnInPickingList.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnInPickingList.ExtendedProperties.Add("Deklarit.InternalName", "InPickingList")
            Me.Columns.Add(Me.columnInPickingList)
            ' An Int32 that is nullable and not part of the primary key, with no unique constraint
            ' of its own. Two rows may share the same value, or both be DBNull. Row identity rests
            ' on OrderID plus ProductID.
            Me.columnOrderDetailsID = New DataColumn("OrderDetailsID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnOrderDetailsID.AllowDBNull = true
            Me.columnOrderDetailsID.Caption = "ID"
            Me.columnOrderDetailsID.DefaultValue = DBNull.Value
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderDetailsID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Description", "ID")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Length", "5")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderDetailsID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.InternalName", "OrderDetailsID")
            Me.Columns.Add(Me.columnOrderDetailsID)
            ' Nullable, with a 50-character limit enforced by MaxLength, and writable according to
            ' its metadata.
            Me.columnOrderItemPickInfo = New DataColumn("OrderItemPickInfo", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderItemPickInfo.AllowDBNull = true
            Me.columnOrderItemPickInfo.Caption = "Order Item Pick Info"
            Me.columnOrderItemPickInfo.MaxLength = 50
            Me.columnOrderItemPickInfo.DefaultValue = DBNull.Value
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Description", "Order Item Pick Info")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Length", "50")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemPickInfo")
            Me.Columns.Add(Me.columnOrderItemPickInfo)
            ' MaxLength 3 is enforced, so a four-character code raises ArgumentException on
            ' assignment. The caption and the Description metadata read differently from the
            ' column name, and that text is for display only.
            Me.columnOrderItemStatusCode = New DataColumn("OrderItemStatusCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderItemStatusCode.AllowDBNull = true
            Me.columnOrderItemStatusCode.Caption = "Order Details Item Code"
            Me.columnOrderItemStatusCode.MaxLength = 3
            Me.columnOrderItemStatusCode.DefaultValue = DBNull.Value
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Description", "Order Details Item Code")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Length", "3")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemStatusCode.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemStatusCode")
            Me.Columns.Add(Me.columnOrderItemStatusCode)
            ' A nullable Boolean with three states, unlike the required ProductPick and
            ' InPickingList. It starts as DBNull, so readers must test IsNull before converting.
            Me.columnOrderItemReady = New DataColumn("OrderItemReady", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnOrderItemReady.AllowDBNull = true
            Me.columnOrderItemReady.Caption = "Order Item Ready"
            Me.columnOrderItemReady.DefaultValue = DBNull.Value
            Me.columnOrderItemReady.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemReady.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemReady.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemReady.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemReady.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderItemReady.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderItemReady.ExtendedProperties.Add("Description", "Order Item Ready")
            Me.columnOrderItemReady.ExtendedProperties.Add("Length", "1")
            Me.columnOrderItemReady.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemReady.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemReady.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemReady.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemReady.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemReady")
            Me.Columns.Add(Me.columnOrderItemReady)
            ' PrimaryKey accepts only columns that already belong to this table, which is why it
            ' is set after every Columns.Add. Setting it creates a unique constraint over the
            ' pair. Rows (1001, 7) and (1001, 8) can coexist, but a second (1001, 7) raises
            ' ConstraintException. Rows.Find expects the two values in this order.
            Me.PrimaryKey = New DataColumn() {Me.columnOrderID, Me.columnProductID}
            ' Table-level metadata, stored as strings. A second run of InitClass would hit
            ' existing keys here and raise ArgumentException. The grid flag is "True" with a
            ' capital T, while column entries use "true", so readers comparing text
            ' case-sensitively must allow both.
            Me.ExtendedProperties.Add("ParentLvl","Orders")
            Me.ExtendedProperties.Add("LevelName","OrderDetails")
            Me.ExtendedProperties.Add("Description","OrdersDetails")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid","True")
        End Sub
        
    End Class
    
End Class
