Option Strict Off
Option Explicit On

Partial Public Class ProductDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProductRow
        Inherits Global.System.Data.DataRow
        
        Public tableProduct As ProductDataTable
        
        Public Property UnitOfMeasureID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProduct.UnitOfMeasureIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value UnitOfMeasureID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.UnitOfMeasureIDColumn) = value
            End Set
        End Property
        
        Public Function IsUnitOfMeasureIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.UnitOfMeasureIDColumn)
        End Function
        
        Public Sub SetUnitOfMeasureIDNull()
            Me(Me.tableProduct.UnitOfMeasureIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property UnitOfMeasureDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.UnitOfMeasureDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value UnitOfMeasureDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.UnitOfMeasureDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsUnitOfMeasureDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.UnitOfMeasureDescriptionColumn)
        End Function
        
        Public Sub SetUnitOfMeasureDescriptionNull()
            Me(Me.tableProduct.UnitOfMeasureDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductInactive() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductInactiveColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductInactive because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductInactiveColumn) = value
            End Set
        End Property
        
        Public Function IsProductInactiveNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductInactiveColumn)
        End Function
        
        Public Sub SetProductInactiveNull()
            Me(Me.tableProduct.ProductInactiveColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductTax() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductTaxColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductTax because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductTaxColumn) = value
            End Set
        End Property
        
        Public Function IsProductTaxNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTaxColumn)
        End Function
        
        Public Sub SetProductTaxNull()
            Me(Me.tableProduct.ProductTaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCost() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductCostColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCost because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCostColumn) = value
            End Set
        End Property
        
        Public Function IsProductCostNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCostColumn)
        End Function
        
        Public Sub SetProductCostNull()
            Me(Me.tableProduct.ProductCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductPrice because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductPriceColumn) = value
            End Set
        End Property
        
        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPriceColumn)
        End Function
        
        Public Sub SetProductPriceNull()
            Me(Me.tableProduct.ProductPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl1() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl1Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl1 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl1Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl1Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl1Column)
        End Function
        
        Public Sub SetPriceLvl1Null()
            Me(Me.tableProduct.PriceLvl1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl2() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl2Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl2 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl2Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl2Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl2Column)
        End Function
        
        Public Sub SetPriceLvl2Null()
            Me(Me.tableProduct.PriceLvl2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl3() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl3Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl3 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl3Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl3Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl3Column)
        End Function
        
        Public Sub SetPriceLvl3Null()
            Me(Me.tableProduct.PriceLvl3Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl4() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl4Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl4 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl4Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl4Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl4Column)
        End Function
        
        Public Sub SetPriceLvl4Null()
            Me(Me.tableProduct.PriceLvl4Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl5() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl5Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl5 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl5Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl5Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl5Column)
        End Function
        
        Public Sub SetPriceLvl5Null()
            Me(Me.tableProduct.PriceLvl5Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl6() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl6Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl6 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl6Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl6Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl6Column)
        End Function
        
        Public Sub SetPriceLvl6Null()
            Me(Me.tableProduct.PriceLvl6Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl7() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl7Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl7 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl7Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl7Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl7Column)
        End Function
        
        Public Sub SetPriceLvl7Null()
            Me(Me.tableProduct.PriceLvl7Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl8() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl8Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl8 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl8Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl8Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl8Column)
        End Function
        
        Public Sub SetPriceLvl8Null()
            Me(Me.tableProduct.PriceLvl8Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl9() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl9Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl9 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl9Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl9Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl9Column)
        End Function
        
        Public Sub SetPriceLvl9Null()
            Me(Me.tableProduct.PriceLvl9Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl10() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl10Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl10 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl10Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl10Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl10Column)
        End Function
        
        Public Sub SetPriceLvl10Null()
            Me(Me.tableProduct.PriceLvl10Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl11() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl11Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl11 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl11Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl11Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl11Column)
        End Function
        
        Public Sub SetPriceLvl11Null()
            Me(Me.tableProduct.PriceLvl11Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl12() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl12Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl12 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl12Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl12Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl12Column)
        End Function
        
        Public Sub SetPriceLvl12Null()
            Me(Me.tableProduct.PriceLvl12Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl13() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl13Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl13 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl13Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl13Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl13Column)
        End Function
        
        Public Sub SetPriceLvl13Null()
            Me(Me.tableProduct.PriceLvl13Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl14() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl14Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl14 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl14Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl14Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl14Column)
        End Function
        
        Public Sub SetPriceLvl14Null()
            Me(Me.tableProduct.PriceLvl14Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl15() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl15Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl15 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl15Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl15Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl15Column)
        End Function
        
        Public Sub SetPriceLvl15Null()
            Me(Me.tableProduct.PriceLvl15Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl16() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl16Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl16 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl16Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl16Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl16Column)
        End Function
        
        Public Sub SetPriceLvl16Null()
            Me(Me.tableProduct.PriceLvl16Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl17() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl17Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl17 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl17Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl17Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl17Column)
        End Function
        
        Public Sub SetPriceLvl17Null()
            Me(Me.tableProduct.PriceLvl17Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl18() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl18Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl18 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl18Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl18Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl18Column)
        End Function
        
        Public Sub SetPriceLvl18Null()
            Me(Me.tableProduct.PriceLvl18Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl19() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl19Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl19 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl19Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl19Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl19Column)
        End Function
        
        Public Sub SetPriceLvl19Null()
            Me(Me.tableProduct.PriceLvl19Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl20() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl20Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl20 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl20Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl20Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl20Column)
        End Function
        
        Public Sub SetPriceLvl20Null()
            Me(Me.tableProduct.PriceLvl20Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl21() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl21Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl21 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl21Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl21Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl21Column)
        End Function
        
        Public Sub SetPriceLvl21Null()
            Me(Me.tableProduct.PriceLvl21Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl22() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl22Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl22 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl22Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl22Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl22Column)
        End Function
        
        Public Sub SetPriceLvl22Null()
            Me(Me.tableProduct.PriceLvl22Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl23() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl23Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl23 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl23Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl23Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl23Column)
        End Function
        
        Public Sub SetPriceLvl23Null()
            Me(Me.tableProduct.PriceLvl23Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl24() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl24Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl24 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl24Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl24Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl24Column)
        End Function
        
        Public Sub SetPriceLvl24Null()
            Me(Me.tableProduct.PriceLvl24Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl25() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl25Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl25 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl25Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl25Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl25Column)
        End Function
        
        Public Sub SetPriceLvl25Null()
            Me(Me.tableProduct.PriceLvl25Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl26() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl26Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl26 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl26Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl26Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl26Column)
        End Function
        
        Public Sub SetPriceLvl26Null()
            Me(Me.tableProduct.PriceLvl26Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl27() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl27Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl27 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl27Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl27Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl27Column)
        End Function
        
        Public Sub SetPriceLvl27Null()
            Me(Me.tableProduct.PriceLvl27Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl28() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProduct.PriceLvl28Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl28 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl28Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl28Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl28Column)
        End Function
        
        Public Sub SetPriceLvl28Null()
            Me(Me.tableProduct.PriceLvl28Column) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
