''' <summary>
''' Values of an item's DocumentType column, numbered as 016 Enums.IntegrationDocumentType.
''' </summary>
Public Enum DocumentType As Integer
    Invoice = Syveza.BFOnline.Library.Enums.IntegrationDocumentType.INVOICE
End Enum
