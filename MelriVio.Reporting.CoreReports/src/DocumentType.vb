''' <summary>The document types SqlHelper counts as sales, with the ids of OrderDocumentType.</summary>
Public Enum DocumentType
    Order = MelriVio.Data.OrderDocumentType.Order
    Invoice = MelriVio.Data.OrderDocumentType.Invoice
End Enum
