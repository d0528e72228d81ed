Imports System.IO
Imports System.Xml.Serialization
Imports Syvafen.Fenix.SepaXml
Imports Xunit

Public Class SepaXmlTests

    ''' <summary>
    ''' The serializer is given a root named "X" in the pain.001.001.03 namespace, so any SEPA part
    ''' type can be written as a document by itself.
    ''' </summary>
    Private Shared Function Zapis(Of T)(prvek As T) As String
        Dim sw As New StringWriter()
        Call New XmlSerializer(GetType(T), New XmlRootAttribute("X") With {.Namespace = "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"}).Serialize(sw, prvek)
        Return sw.ToString()
    End Function

    <Fact>
    Public Sub Items_added_one_by_one_are_written_as_their_elements()
        Dim typ As New CashAccountType2()
        ' ItemFieldAdd accepts both the code enum and a plain string; an enum item is written as a
        ' Cd element with its name as text.
        typ.ItemFieldAdd(CashAccountType4Code.CACC)

        Assert.Equal(1, typ.GetLengthItemsField())
        Assert.Equal(CashAccountType4Code.CACC, typ.GetItemField(0))
        Assert.Contains("<Cd>CACC</Cd>", Zapis(typ))
    End Sub

    <Fact>
    Public Sub Item_beyond_the_list_is_refused_and_an_empty_list_counts_zero()
        Dim typ As New CashAccountType2()
        Assert.Equal(0, typ.GetLengthItemsField())
        typ.ItemFieldAdd("VLASTNI")

        ' Index 1 is past the one item, so GetItemField throws a plain Exception whose message
        ' gives the highest valid index, 0.
        Dim ex = Assert.Throws(Of Exception)(Function() typ.GetItemField(1))
        Assert.Contains("Maximální index v seznamu itemField je 0.", ex.Message)
    End Sub

End Class
