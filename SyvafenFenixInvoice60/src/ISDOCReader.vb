Imports Syvafen.Fenix.IndustryInvoice

Partial Public Class InvoiceType
    Implements IIndustryInvoice
End Class
Partial Public Class CreditNoteType
    Implements IIndustryInvoice
End Class
