''' <summary>
''' Values of an item's DocumentType column that ctrlDataList shows the Match button for, numbered
''' as 016 Enums.IntegrationDocumentType: the type the Match integration handles and the sales order.
''' </summary>
Public Enum DocumentTypes As Integer
    CreditNote = Syveza.BFOnline.Library.Enums.IntegrationDocumentType.MATCH
    SalesOrder = Syveza.BFOnline.Library.Enums.IntegrationDocumentType.SALESORDER
End Enum
