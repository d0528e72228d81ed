Imports Syvafen.Fenix.IndustryInvoice16BUnCefact

''' <summary>
''' The maker's own library code, written again from its callers: reads a Cross Industry Invoice
''' D16B file into its object model.
''' </summary>
Public Class CrossIndustryInvoiceConnector

    ''' <summary>
    ''' Deserializes <paramref name="aFileName"/> into <paramref name="aInvoice"/>. A missing file or
    ''' content that is not a D16B CrossIndustryInvoice throws.
    ''' </summary>
    Public Shared Sub GetClassCrossIndustryInvoiceType(ByVal aFileName As String, ByRef aInvoice As CrossIndustryInvoiceType)
        Using fs As New FileStream(aFileName, FileMode.Open, FileAccess.Read)
            aInvoice = CType(New XmlSerializer(GetType(CrossIndustryInvoiceType)).Deserialize(fs), CrossIndustryInvoiceType)
        End Using
    End Sub

End Class
