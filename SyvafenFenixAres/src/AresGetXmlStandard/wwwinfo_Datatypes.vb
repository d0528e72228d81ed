' Maps the XML data types of the ARES schemas onto classes that XmlSerializer can read and write,
' and exposes each class to COM through ComClass. Members of value type (dates, numbers,
' zdroj_type) each have a companion Boolean with the Specified suffix that XmlSerializer reads to
' decide whether that element or attribute is written, and sets when it finds one while reading.
' adresa_ARES is the shared building block: fyzicka_osoba holds an array of it, and identifikace
' holds two of it next to one fyzicka_osoba. textType pairs an element's text with the same dod,
' ddo and zdroj attributes that adresa_ARES carries.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace AresGetXmlStandard

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     ComClass(adresa_ARES.ClassId, adresa_ARES.InterfaceId, adresa_ARES.EventsId)>  _
    Public Class adresa_ARES

        ''' <summary>
        ''' ClassId, InterfaceId and EventsId give the COM class, its default interface and its
        ''' events interface fixed GUIDs through the ComClass attribute above, so registered COM
        ''' clients keep finding the class after a rebuild; changing any of them makes the class a
        ''' different COM type for those clients.
        ''' </summary>
        Public Const ClassId As String = "72CDF6E6-4600-4e52-A613-A94DB189A3BA"
        ''' <summary>
        ''' The default COM interface is built from the public members below, so adding, removing or
        ''' reordering properties changes what clients bound to this interface id see.
        ''' </summary>
        Public Const InterfaceId As String = "11105981-C0D9-463b-BD55-8F7FBC137D3F"
        ''' <summary>
        ''' The class declares no events, so the events interface behind this id has no members.
        ''' </summary>
        Public Const EventsId As String = "5BC68E94-488D-4d66-9C11-80F4198F4FF9"

        ''' <summary>
        ''' COM creation and XmlSerializer both need a public constructor without parameters, so it
        ''' must stay public and parameterless.
        ''' </summary>
        Public Sub New()
            ' Every property starts at its type's default: strings and Adresa_UIR are Nothing and
            ' every Specified flag is False. For example, with Cislo_domovni set to 12 but
            ' Cislo_domovniSpecified left False, no Cislo_domovni element is written; the flag
            ' must be set True for the value to appear. Reference members that are Nothing are
            ' left out of the output.
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property ID_adresy() As String
        
        '''<remarks/>
        Public Property Kod_statu() As String
        
        '''<remarks/>
        Public Property Nazev_statu() As String
        
        '''<remarks/>
        Public Property Nazev_oblasti() As String
        
        '''<remarks/>
        Public Property Nazev_kraje() As String
        
        '''<remarks/>
        Public Property Nazev_okresu() As String
        
        '''<remarks/>
        Public Property Nazev_obce() As String
        
        '''<remarks/>
        Public Property Nazev_pobvodu() As String
        
        '''<remarks/>
        Public Property Nazev_casti_obce() As String
        
        '''<remarks/>
        Public Property Nazev_mestske_casti() As String
        
        '''<remarks/>
        Public Property Nazev_ulice() As String
        
        '''<remarks/>
        Public Property Cislo_domovni() As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cislo_domovniSpecified() As Boolean
        
        '''<remarks/>
        Public Property Typ_cislo_domovni() As SByte
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Typ_cislo_domovniSpecified() As Boolean
        
        '''<remarks/>
        Public Property Cislo_orientacni() As String
        
        '''<remarks/>
        Public Property Cislo_do_adresy() As String
        
        '''<remarks/>
        Public Property PSC() As String
        
        '''<remarks/>
        Public Property Zahr_PSC() As String
        
        '''<remarks/>
        Public Property Adresa_textem() As String
        
        '''<remarks/>
        Public Property Adresa_UIR() As adresa_UIR
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property zdrojSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property kvadres() As Short
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property kvadresSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property uiradr() As ULong
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property uiradrSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property pcd() As ULong
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pcdSpecified() As Boolean
        
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     ComClass(fyzicka_osoba.ClassId, fyzicka_osoba.InterfaceId, fyzicka_osoba.EventsId)>  _
    Public Class fyzicka_osoba

        ''' <summary>
        ''' These GUIDs differ from those of the other classes in the file; every ComClass needs its
        ''' own set, so copying a set between classes would make them clash in COM registration.
        ''' </summary>
        Public Const ClassId As String = "117F3D22-FBBD-40ac-B41C-5D05FA5813E9"
        Public Const InterfaceId As String = "16346E56-A10E-4ff4-8321-A0AE1CC7208C"
        Public Const EventsId As String = "C8B1515E-B229-4dd5-ADE4-655E54295455"

        ''' <summary>
        ''' Bydliste starts as Nothing, which writes no Bydliste elements. Because its XmlElement
        ''' attribute gives no wrapper element, reading fills the array with one adresa_ARES per
        ''' Bydliste element, in document order. Datum_narozeni is an element, not an attribute, but
        ''' still depends on its Specified flag, and its DataType of date writes only the day part
        ''' of the Date.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property Titul_pred() As String
        
        '''<remarks/>
        Public Property Jmeno() As String
        
        '''<remarks/>
        Public Property Prijmeni() As String
        
        '''<remarks/>
        Public Property Titul_za() As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Datum_narozeni() As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Datum_narozeniSpecified() As Boolean
        
        '''<remarks/>
        Public Property Rodne_cislo() As String
        
        '''<remarks/>
        Public Property Osoba_textem() As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Bydliste")>  _
        Public Property Bydliste() As adresa_ARES()
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
        
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1"),  _
     ComClass(identifikace.ClassId, identifikace.InterfaceId, identifikace.EventsId)>  _
    Public Class identifikace

        ''' <summary>
        ''' identifikace is mapped to the ares_answer namespace, while its three members use types
        ''' mapped to the ares_datatypes namespace. Moving it to the other namespace would stop it
        ''' from matching documents that follow the answer schema.
        ''' </summary>
        Public Const ClassId As String = "23BD3229-C83C-4856-A9B2-C891A8488913"
        Public Const InterfaceId As String = "1FD76143-5C2C-45e7-AEF0-A268426C4E08"
        Public Const EventsId As String = "C10E34BC-78B5-4662-B63D-83A72E14F84E"

        ''' <summary>
        ''' Osoba, Adresa_ARES and Adr_puv all start as Nothing and are written only once assigned.
        ''' Adresa_ARES and Adr_puv share one type, so both produce the same child content under
        ''' their own element names.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property Osoba() As fyzicka_osoba
        
        '''<remarks/>
        Public Property Adresa_ARES() As adresa_ARES
        
        '''<remarks/>
        Public Property Adr_puv() As adresa_ARES
        
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     ComClass(textType.ClassId, textType.InterfaceId, textType.EventsId)>  _
    Public Class textType

        ''' <summary>
        ''' These ids follow the same stability rule as those of adresa_ARES and must stay unique to
        ''' textType.
        ''' </summary>
        Public Const ClassId As String = "D22A9CDE-DCDE-4637-8839-B2800C1F1CF0"
        Public Const InterfaceId As String = "180BFFEC-230E-4961-BAAA-2661B0DA4D13"
        Public Const EventsId As String = "504C9D12-5AB7-4a47-9007-540C890FC1B9"

        ''' <summary>
        ''' Value is mapped with XmlText, so it takes the element's text content, while dod, ddo and
        ''' zdroj are read from attributes on that same element. For an element with text and only a
        ''' dod attribute, reading gives Value as that text, dod with dodSpecified True, and
        ''' ddoSpecified and zdrojSpecified False.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property zdrojSpecified() As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
        
    End Class
    
End Namespace
