' Holds data classes that System.Xml.Serialization.XmlSerializer maps to and from an XML answer
' document. zaznam is one record and points to the other classes: pravni_forma, typ_registru1 and
' the three shoda classes hold coded values with text, and error_ARES holds an error code with its
' message. No class has logic; each property only reads or writes its private field, so all
' behaviour comes from the serialization attributes. Each optional member is paired with an
' XxxSpecified flag that the serializer checks before writing and sets while reading, so a value
' and its flag must be set together. Every class also carries COM identifiers so COM clients can
' use it.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AresGetXmlStandard
    
    ''' <summary>
    ''' pravni_forma and the other classes, except zaznam, share one XML namespace. The serializer
    ''' matches elements by both name and namespace, so editing the Namespace value stops existing
    ''' documents from binding to this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     Microsoft.VisualBasic.ComClassAttribute("4185529E-0BCC-49f4-9602-88C6F01715A3","73D3279A-EED5-480e-8A5C-2D733DA2A432","26AEC609-BCFD-46ff-9011-5AE1923C6BE8")>  _
    Public Class pravni_forma
        
        ''' <summary>
        ''' ClassId, InterfaceId and EventsId repeat the three GUIDs passed to ComClassAttribute
        ''' above. They must stay equal to those arguments, and changing any of them once clients
        ''' are registered breaks the binding for those clients.
        ''' </summary>
        Public Const ClassId As String = "4185529E-0BCC-49f4-9602-88C6F01715A3"
        
        Public Const InterfaceId As String = "73D3279A-EED5-480e-8A5C-2D733DA2A432"
        
        Public Const EventsId As String = "26AEC609-BCFD-46ff-9011-5AE1923C6BE8"
        
        ''' <summary>
        ''' Held as Short, so a code in the XML outside -32768 to 32767 makes deserialization throw
        ''' rather than truncate. For example, 40000 is rejected.
        ''' </summary>
        Private kod_PFField As Short
        
        ''' <summary>
        ''' Setting Kod_PF = 112 with this flag False writes no Kod_PF element at all. After a read,
        ''' False means the element was absent and kod_PFField stays 0, which is the only way to
        ''' tell "absent" from a real 0.
        ''' </summary>
        Private kod_PFFieldSpecified As Boolean
        
        Private nazev_PFField As String
        
        Private pF_osobaField As pf_osoba
        
        Private pF_osobaFieldSpecified As Boolean
        
        ''' <summary>
        ''' With the Text property's XmlElement attribute, an array of two items becomes two sibling
        ''' Text elements with no wrapping element. Nothing writes no Text element, and reading a
        ''' document without any leaves the field Nothing rather than an empty array.
        ''' </summary>
        Private textField() As textType
        
        Private tZU_osobaField As tzu_osoba
        
        Private tZU_osobaFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written as an XML attribute with DataType date, so only the yyyy-MM-dd part is emitted.
        ''' A time of day set here is dropped, and a value read back always has a midnight time.
        ''' </summary>
        Private dodField As Date
        
        Private dodFieldSpecified As Boolean
        
        ''' <summary>
        ''' ddo follows the same attribute and flag rules as dod. Nothing here relates the two
        ''' values, so no order or range between them is checked.
        ''' </summary>
        Private ddoField As Date
        
        Private ddoFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written as an XML attribute of type zdroj_type, and only when zdrojFieldSpecified is
        ''' True. When the attribute is absent on read, the field keeps its default.
        ''' </summary>
        Private zdrojField As zdroj_type
        
        Private zdrojFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Kod_PF() As Short
            Get
                Return Me.kod_PFField
            End Get
            Set
                Me.kod_PFField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Kod_PFSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. The serializer pairs it with
                ' Kod_PF purely by the name pattern "property name + Specified", so renaming
                ' either property silently breaks the pairing.
                Return Me.kod_PFFieldSpecified
            End Get
            Set
                Me.kod_PFFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Nazev_PF() As String
            Get
                Return Me.nazev_PFField
            End Get
            Set
                Me.nazev_PFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PF_osoba() As pf_osoba
            Get
                ' PF_osoba and TZU_osoba each have a Specified flag. Assigning a value without
                ' also setting that flag to True leaves the element out of the written XML.
                Return Me.pF_osobaField
            End Get
            Set
                Me.pF_osobaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PF_osobaSpecified() As Boolean
            Get
                Return Me.pF_osobaFieldSpecified
            End Get
            Set
                Me.pF_osobaFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Text")>  _
        Public Property Text() As textType()
            Get
                ' Returns the stored array itself, not a copy, so a caller that changes its items
                ' changes this object's content too.
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TZU_osoba() As tzu_osoba
            Get
                Return Me.tZU_osobaField
            End Get
            Set
                Me.tZU_osobaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TZU_osobaSpecified() As Boolean
            Get
                Return Me.tZU_osobaFieldSpecified
            End Get
            Set
                Me.tZU_osobaFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="typ_registru", [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     Microsoft.VisualBasic.ComClassAttribute("AE0FBC32-61FA-4f85-A6F3-B03A59C1FEFB","05625422-5AEA-4778-A231-50B931BBE2D5","136B1013-0BE6-4b85-A072-233E8A8D4ACA")>  _
    Public Class typ_registru1
        
        ''' <summary>
        ''' The XML type is named typ_registru through TypeName while the class is typ_registru1.
        ''' Renaming the class leaves the XML untouched, but changing TypeName alters the XML type
        ''' name that the serializer uses for this class. The three constants below follow the same
        ''' COM rule as in pravni_forma.
        ''' </summary>
        Public Const ClassId As String = "AE0FBC32-61FA-4f85-A6F3-B03A59C1FEFB"
        
        Public Const InterfaceId As String = "05625422-5AEA-4778-A231-50B931BBE2D5"
        
        Public Const EventsId As String = "136B1013-0BE6-4b85-A072-233E8A8D4ACA"
        
        ''' <summary>
        ''' Kod and Text carry no attributes and no Specified flag, so both are written as child
        ''' elements named Kod and Text. Kod is always written, as 0 when never set, while a Nothing
        ''' Text is simply left out.
        ''' </summary>
        Private kodField As Integer
        
        Private textField As String
        
        '''<remarks/>
        Public Property Kod() As Integer
            Get
                Return Me.kodField
            End Get
            Set
                Me.kodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     Microsoft.VisualBasic.ComClassAttribute("6503BE44-329F-464d-A1C2-A3D460E09359","E84092BD-D014-4a2b-BEEC-A1C1685B7412","B8AB11D8-F01E-4ebf-88E4-BFEE9D39A80D")>  _
    Public Class shoda_OF
        
        ''' <summary>
        ''' shoda_OF has the same Kod and Text shape as typ_registru1, shoda_RC and shoda_ICO, but
        ''' it is a separate type. An instance of one cannot be assigned to a zaznam property typed
        ''' as another.
        ''' </summary>
        Public Const ClassId As String = "6503BE44-329F-464d-A1C2-A3D460E09359"
        
        Public Const InterfaceId As String = "E84092BD-D014-4a2b-BEEC-A1C1685B7412"
        
        Public Const EventsId As String = "B8AB11D8-F01E-4ebf-88E4-BFEE9D39A80D"
        
        Private kodField As Integer
        
        Private textField As String
        
        '''<remarks/>
        Public Property Kod() As Integer
            Get
                Return Me.kodField
            End Get
            Set
                Me.kodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     Microsoft.VisualBasic.ComClassAttribute("1247E1B5-1428-44db-9C34-B6DE4105779E","10851E1E-AEBE-4dd4-97E3-D77889E690C4","CDDAB011-7B74-45bb-95DE-B183976C3D52")>  _
    Public Class shoda_RC
        
        ''' <summary>
        ''' shoda_RC follows the same Kod and Text serialization rules as typ_registru1, including
        ''' an always-written Kod.
        ''' </summary>
        Public Const ClassId As String = "1247E1B5-1428-44db-9C34-B6DE4105779E"
        
        Public Const InterfaceId As String = "10851E1E-AEBE-4dd4-97E3-D77889E690C4"
        
        Public Const EventsId As String = "CDDAB011-7B74-45bb-95DE-B183976C3D52"
        
        Private kodField As Integer
        
        Private textField As String
        
        '''<remarks/>
        Public Property Kod() As Integer
            Get
                Return Me.kodField
            End Get
            Set
                Me.kodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     Microsoft.VisualBasic.ComClassAttribute("03F1BE36-34B6-4867-9135-51AB35597C2B","906DF62D-C0E3-440a-92B1-8A31EECF1DFF","A1EE2380-E648-49ac-9901-33D6F3662EA0")>  _
    Public Class shoda_ICO
        
        ''' <summary>
        ''' shoda_ICO follows the same Kod and Text serialization rules as typ_registru1, including
        ''' an always-written Kod.
        ''' </summary>
        Public Const ClassId As String = "03F1BE36-34B6-4867-9135-51AB35597C2B"
        
        Public Const InterfaceId As String = "906DF62D-C0E3-440a-92B1-8A31EECF1DFF"
        
        Public Const EventsId As String = "A1EE2380-E648-49ac-9901-33D6F3662EA0"
        
        Private kodField As Integer
        
        Private textField As String
        
        '''<remarks/>
        Public Property Kod() As Integer
            Get
                Return Me.kodField
            End Get
            Set
                Me.kodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute("876A03EC-7152-426a-9D2A-D67FE1B856ED","5E7AA991-D5C7-4eef-BEC3-59F2C487E895","E9DBB30A-2371-4ee9-87D2-224B633552B6")>  _
    Public Class zaznam
        
        ''' <summary>
        ''' zaznam uses a different XML namespace from the other classes here. Elements for its own
        ''' properties are written in this namespace, while the elements inside the nested
        ''' pravni_forma, typ_registru1 and shoda values use the namespace declared on those
        ''' classes.
        ''' </summary>
        Public Const ClassId As String = "876A03EC-7152-426a-9D2A-D67FE1B856ED"
        
        Public Const InterfaceId As String = "5E7AA991-D5C7-4eef-BEC3-59F2C487E895"
        
        Public Const EventsId As String = "E9DBB30A-2371-4ee9-87D2-224B633552B6"
        
        ''' <summary>
        ''' The shoda, vyhledano_dle and typ_registru1 members are class-typed with no Specified
        ''' flag. Nothing omits the element on write, and an absent element leaves the field Nothing
        ''' on read, so callers must test for Nothing before reading Kod or Text.
        ''' </summary>
        Private shoda_ICOField As shoda_ICO
        
        Private shoda_RCField As shoda_RC
        
        Private shoda_OFField As shoda_OF
        
        Private vyhledano_dleField As vyhledano_dle
        
        Private typ_registruField As typ_registru1
        
        ''' <summary>
        ''' Datum_vzniku and Datum_zaniku are optional through their Specified flags and are written
        ''' as date-only elements. An unset flag omits the element even when a date value is stored.
        ''' </summary>
        Private datum_vznikuField As Date
        
        Private datum_vznikuFieldSpecified As Boolean
        
        Private datum_zanikuField As Date
        
        Private datum_zanikuFieldSpecified As Boolean
        
        ''' <summary>
        ''' datum_platnostiField has no Specified flag, so Datum_platnosti is always written. Left
        ''' unset, it goes out as Date.MinValue, and when the element is missing on read the field
        ''' also stays Date.MinValue, so "absent" and "minimum date" look the same.
        ''' </summary>
        Private datum_platnostiField As Date
        
        Private pravni_formaField As pravni_forma
        
        Private obchodni_firmaField As String
        
        ''' <summary>
        ''' ICO is a String, so its text is kept exactly as in the XML, including any leading zeros,
        ''' and no numeric check is made on it.
        ''' </summary>
        Private iCOField As String
        
        Private identifikaceField As identifikace
        
        ''' <summary>
        ''' Kod_FU uses the same Short range and Specified pairing as Kod_PF in pravni_forma. A
        ''' value outside the Short range fails the read, and a False flag omits the element.
        ''' </summary>
        Private kod_FUField As Short
        
        Private kod_FUFieldSpecified As Boolean
        
        ''' <summary>
        ''' Priznaky_subjektu is stored as one unparsed string. Any meaning inside it has to be read
        ''' by the caller.
        ''' </summary>
        Private priznaky_subjektuField As String
        
        '''<remarks/>
        Public Property Shoda_ICO() As shoda_ICO
            Get
                Return Me.shoda_ICOField
            End Get
            Set
                Me.shoda_ICOField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shoda_RC() As shoda_RC
            Get
                Return Me.shoda_RCField
            End Get
            Set
                Me.shoda_RCField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shoda_OF() As shoda_OF
            Get
                Return Me.shoda_OFField
            End Get
            Set
                Me.shoda_OFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Vyhledano_dle() As vyhledano_dle
            Get
                Return Me.vyhledano_dleField
            End Get
            Set
                Me.vyhledano_dleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Typ_registru() As typ_registru1
            Get
                Return Me.typ_registruField
            End Get
            Set
                Me.typ_registruField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Datum_vzniku() As Date
            Get
                ' DataType date means a value holding a time of day, such as 14:30, is written
                ' with the date only. The time is lost on a round trip.
                Return Me.datum_vznikuField
            End Get
            Set
                Me.datum_vznikuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Datum_vznikuSpecified() As Boolean
            Get
                Return Me.datum_vznikuFieldSpecified
            End Get
            Set
                Me.datum_vznikuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Datum_zaniku() As Date
            Get
                Return Me.datum_zanikuField
            End Get
            Set
                Me.datum_zanikuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Datum_zanikuSpecified() As Boolean
            Get
                Return Me.datum_zanikuFieldSpecified
            End Get
            Set
                Me.datum_zanikuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Datum_platnosti() As Date
            Get
                ' The getter returns Date.MinValue when the element was absent or never set, since
                ' this property has no Specified flag to tell those cases apart.
                Return Me.datum_platnostiField
            End Get
            Set
                Me.datum_platnostiField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Pravni_forma() As pravni_forma
            Get
                Return Me.pravni_formaField
            End Get
            Set
                Me.pravni_formaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Obchodni_firma() As String
            Get
                Return Me.obchodni_firmaField
            End Get
            Set
                Me.obchodni_firmaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ICO() As String
            Get
                Return Me.iCOField
            End Get
            Set
                Me.iCOField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Identifikace() As identifikace
            Get
                Return Me.identifikaceField
            End Get
            Set
                Me.identifikaceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Kod_FU() As Short
            Get
                Return Me.kod_FUField
            End Get
            Set
                Me.kod_FUField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Kod_FUSpecified() As Boolean
            Get
                Return Me.kod_FUFieldSpecified
            End Get
            Set
                Me.kod_FUFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Priznaky_subjektu() As String
            Get
                Return Me.priznaky_subjektuField
            End Get
            Set
                Me.priznaky_subjektuField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     Microsoft.VisualBasic.ComClassAttribute("EE2C1B76-8FCC-478d-AB65-16F07B14C6A8","58F665EC-9154-4872-8275-2B33F81919E0","383F064B-5046-4d02-85EF-78D19AC2D76B")>  _
    Public Class error_ARES
        
        ''' <summary>
        ''' error_ARES lives in the same datatypes namespace as pravni_forma. Its Error_kod and
        ''' Error_text are written as plain child elements, with no Specified flags.
        ''' </summary>
        Public Const ClassId As String = "EE2C1B76-8FCC-478d-AB65-16F07B14C6A8"
        
        Public Const InterfaceId As String = "58F665EC-9154-4872-8275-2B33F81919E0"
        
        Public Const EventsId As String = "383F064B-5046-4d02-85EF-78D19AC2D76B"
        
        ''' <summary>
        ''' Held as SByte, so only codes from -128 to 127 deserialize. A code of 200 in the XML
        ''' makes the read throw, and Error_kod is always written, as 0 when unset.
        ''' </summary>
        Private error_kodField As SByte
        
        ''' <summary>
        ''' Error_text is left out when Nothing and read back as Nothing when absent. Callers should
        ''' not assume a message is present alongside a code.
        ''' </summary>
        Private error_textField As String
        
        '''<remarks/>
        Public Property Error_kod() As SByte
            Get
                Return Me.error_kodField
            End Get
            Set
                Me.error_kodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Error_text() As String
            Get
                Return Me.error_textField
            End Get
            Set
                Me.error_textField = value
            End Set
        End Property
    End Class
    
End Namespace
