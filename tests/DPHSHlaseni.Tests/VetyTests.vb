Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Syvafen.Fenix.DPHSHlaseni
Imports Xunit

Public Class VetyTests

    ''' <summary>
    ''' The root element name is passed in, so the type's own root name plays no part in the output.
    ''' </summary>
    Private Shared Function Serialize(Of T)(veta As T, name As String) As String
        Dim sw As New StringWriter()
        Call New XmlSerializer(GetType(T), New XmlRootAttribute(name)).Serialize(sw, veta)
        Return sw.ToString()
    End Function

    <Fact>
    Public Sub Kontrola_AnyFieldAdd_keeps_every_element_in_order()
        Dim doc As New XmlDocument()
        Dim k As New PisemnostKontrola()
        Assert.True(k.AnyFieldAdd(doc.CreateElement("Prvni")))
        Assert.True(k.AnyFieldAdd(doc.CreateElement("Druhy")))
        Assert.True(k.AnyAttrFieldAdd(doc.CreateAttribute("verze")))

        Dim xml = Serialize(k, "Kontrola")

        ' Both added elements are kept in the Any array.
        Assert.Equal(2, k.Any.Length)
        ' Serialization keeps the order the elements were added in.
        Assert.True(xml.IndexOf("<Prvni") < xml.IndexOf("<Druhy"))
        Assert.Contains("verze=", xml)
    End Sub
End Class
