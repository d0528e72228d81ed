''' <summary>
''' The maker's own library code, written again from its callers: a marker the e-invoice document
''' classes implement. The callers use no member of it.
''' </summary>
Public Interface IIndustryInvoice
End Interface
