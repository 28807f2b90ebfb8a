Imports Galtarix.Cascade.Project

''' <summary>
''' The IDs of the project's default global columns (the engine's CscGlobalColumnIDs), by the names that the
''' table settings give their meanings.
''' </summary>
Friend Enum GlobalColumnID As Integer
    Position = CscGlobalColumnIDs.CscGCIDPosition
    Quantity = CscGlobalColumnIDs.CscGCIDQuantity
    Description = CscGlobalColumnIDs.CscGCIDDescription
    UnitPrice = CscGlobalColumnIDs.CscGCIDUnitPrice
    TotalPrice = CscGlobalColumnIDs.CscGCIDTotalPrice
    Discount = CscGlobalColumnIDs.CscGCIDDiscount
    UnitMeasure = CscGlobalColumnIDs.CscGCIDUnitMeasure
    ArticleCode = CscGlobalColumnIDs.CscGCIDArticleCode
    SupplierArticleCode = CscGlobalColumnIDs.CscGCIDSupplierArticleCode
    OrderNumber = CscGlobalColumnIDs.CscGCIDOrderNumber
    DeliveryNoteNumber = CscGlobalColumnIDs.CscGCIDDeliveryNoteNumber
    Tax = CscGlobalColumnIDs.CscGCIDTax
    POItemNumber = CscGlobalColumnIDs.CscGCIDPOItemNumber
    TaxAmount = CscGlobalColumnIDs.CscGCIDTaxAmount
    DiscountAmount = CscGlobalColumnIDs.CscGCIDDiscountAmount
    MatchRemark = CscGlobalColumnIDs.CscGCIDMatchRemark
End Enum
