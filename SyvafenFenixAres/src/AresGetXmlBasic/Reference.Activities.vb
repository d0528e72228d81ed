' Defines plain data classes that XmlSerializer maps to and from XML: an error reply carrying a
' fault code and text, an activity entry, a set of dated texts, and code lists with their wrapper
' classes. Through the ComClass attribute, each class is also exposed to COM under the three GUIDs
' it lists. The classes hold no logic of their own. Each optional XML attribute is split into a
' value property and a Boolean property with the same name plus "Specified". XmlSerializer writes
' the attribute only when that flag is True, and it sets the flag to True when the attribute is
' read back. The wrapper classes own arrays of the coded item classes, and those arrays give the
' nesting of the XML.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AresGetXmlBasic
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("9A676E48-D1A4-4BDF-8816-A1C98A5C78EC", "3CAD3FD0-8325-413B-BA35-DD9D048098B5", "5339AFB0-9614-48BC-8879-50CAF4DB96A5")>  _
    Partial Public Class chybova_odpoved
        
        ''' <summary>
        ''' Repeats the first GUID of the ComClass attribute, which is the class identifier. The
        ''' attribute takes class, interface and events GUIDs in that order, so each constant must
        ''' stay equal to its matching attribute argument if either one is edited.
        ''' </summary>
        Public Const ClassId As String = "9A676E48-D1A4-4BDF-8816-A1C98A5C78EC"
        
        Public Const InterfaceId As String = "3CAD3FD0-8325-413B-BA35-DD9D048098B5"
        
        Public Const EventsId As String = "5339AFB0-9614-48BC-8879-50CAF4DB96A5"
        
        ''' <summary>
        ''' Neither fault field has an XML mapping attribute. Each one is therefore written as a
        ''' child element named after its property, not as an XML attribute.
        ''' </summary>
        Private faultcodeField As String
        
        Private faultstringField As String
        
        ''' <summary>
        ''' On deserialization this stays Nothing when the reply has no faultcode element, so
        ''' callers must check it before using it.
        ''' </summary>
        Public Property faultcode() As String
            Get
                Return Me.faultcodeField
            End Get
            Set
                Me.faultcodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the fault text beside the code. When this object is read from XML, both values
        ''' come straight from the reply and nothing here checks them.
        ''' </summary>
        Public Property faultstring() As String
            Get
                Return Me.faultstringField
            End Get
            Set
                Me.faultstringField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("5D3FE9D3-3AB1-4285-A1D3-8F911ECBC572", "15EFDB10-FD78-4386-8756-563F41ED56C6", "2A05A190-2AE7-4B28-B120-FCB073726BAD")>  _
    Partial Public Class obor_cinnosti
        
        ''' <summary>
        ''' The three constants repeat the GUIDs of this class's ComClass attribute in class,
        ''' interface, events order, as in the error reply class above.
        ''' </summary>
        Public Const ClassId As String = "5D3FE9D3-3AB1-4285-A1D3-8F911ECBC572"
        
        Public Const InterfaceId As String = "15EFDB10-FD78-4386-8756-563F41ED56C6"
        
        Public Const EventsId As String = "2A05A190-2AE7-4B28-B120-FCB073726BAD"
        
        ''' <summary>
        ''' K and T are unannotated strings, so each becomes a child element named after its
        ''' property. A missing element leaves its field as Nothing.
        ''' </summary>
        Private kField As String
        
        Private tField As String
        
        ''' <summary>
        ''' The value of the enum type ano_ne is an XML attribute. Until it is set or read, it holds
        ''' the enum's zero value, which is written only when aktivniFieldSpecified is True.
        ''' </summary>
        Private aktivniField As ano_ne
        
        ''' <summary>
        ''' This is the presence flag for aktivni. Because an enum cannot be Nothing, this Boolean
        ''' is the only way to tell "attribute absent" from "attribute equal to the default member".
        ''' </summary>
        Private aktivniFieldSpecified As Boolean
        
        Public Property K() As String
            Get
                Return Me.kField
            End Get
            Set
                Me.kField = value
            End Set
        End Property
        
        Public Property T() As String
            Get
                Return Me.tField
            End Get
            Set
                Me.tField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is mapped to an XML attribute, not an element. Setting it alone does not make it
        ''' appear in output; aktivniSpecified must also be set to True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property aktivni() As ano_ne
            Get
                Return Me.aktivniField
            End Get
            Set
                Me.aktivniField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still checks it by its
        ''' name pattern, so renaming this property or aktivni breaks the pairing without any error.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property aktivniSpecified() As Boolean
            Get
                Return Me.aktivniFieldSpecified
            End Get
            Set
                Me.aktivniFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("EE8D3274-83D9-45A9-918E-C98B4D03AFEB", "213FF4E5-4F5B-40A7-839E-A86750042CF2", "341F42B7-3B7F-43B4-A475-259174DC9F7E")>  _
    Partial Public Class texty
        
        Public Const ClassId As String = "EE8D3274-83D9-45A9-918E-C98B4D03AFEB"
        
        Public Const InterfaceId As String = "213FF4E5-4F5B-40A7-839E-A86750042CF2"
        
        Public Const EventsId As String = "341F42B7-3B7F-43B4-A475-259174DC9F7E"
        
        ''' <summary>
        ''' The T items are stored as an array. A Nothing array and an empty array both produce no T
        ''' elements, and reading XML with no T elements leaves the array as Nothing, not empty.
        ''' </summary>
        Private tField() As textType
        
        ''' <summary>
        ''' A Date can never be Nothing, so an absent dod leaves this at Date.MinValue. Only
        ''' dodFieldSpecified tells a real date from that default.
        ''' </summary>
        Private dodField As Date
        
        ''' <summary>
        ''' This is the presence flag for dod. It is False by default, so a freshly built object
        ''' writes no dod attribute even if a date was assigned, unless dodSpecified is also set.
        ''' </summary>
        Private dodFieldSpecified As Boolean
        
        Private ddoField As Date
        
        Private ddoFieldSpecified As Boolean
        
        ''' <summary>
        ''' zdroj has the same split between value and flag as the two dates. The enum's zero value
        ''' is what an absent attribute leaves here.
        ''' </summary>
        Private zdrojField As zdroj_type
        
        Private zdrojFieldSpecified As Boolean
        
        ''' <summary>
        ''' XmlElement with a name makes each array item a T element directly inside this one, with
        ''' no wrapping element. For example, three textType items become three sibling T elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("T")>  _
        Public Property T() As textType()
            Get
                Return Me.tField
            End Get
            Set
                Me.tField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With DataType "date", only the calendar part is written, as year-month-day, and any time
        ''' of day on the Date is dropped. For example, a value of noon on some day is written as
        ''' just that day, and reading it back gives midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The Set accessor is what makes dod appear in output. Reading XML that has a dod
        ''' attribute sets this to True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' ddo follows the same date-only format and presence rule as dod. Nothing here checks how
        ''' the two dates are ordered against each other.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the presence flag for ddo. A caller that reads ddo without checking this flag
        ''' gets Date.MinValue when the attribute was absent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' This maps the enum to an XML attribute named zdroj, using the enum's own member names or
        ''' XmlEnum names as the text.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is ignored as XML and used only as the emit/absent flag for zdroj, in the same way
        ''' as the other Specified properties.
        ''' </summary>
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("C2E66AC2-0325-4BA9-B4B6-B750BADBED1F", "E8F46CC9-8253-4374-99A2-4942B41F159D", "1D0CA152-2645-4890-8082-95266678E2E2")>  _
    Partial Public Class textType
        
        Public Const ClassId As String = "C2E66AC2-0325-4BA9-B4B6-B750BADBED1F"
        
        Public Const InterfaceId As String = "E8F46CC9-8253-4374-99A2-4942B41F159D"
        
        Public Const EventsId As String = "1D0CA152-2645-4890-8082-95266678E2E2"
        
        ''' <summary>
        ''' Each textType item carries its own dod, ddo and zdroj attributes. These are separate
        ''' from, and not copied from, the attributes on the enclosing texty object.
        ''' </summary>
        Private dodField As Date
        
        Private dodFieldSpecified As Boolean
        
        Private ddoField As Date
        
        Private ddoFieldSpecified As Boolean
        
        Private zdrojField As zdroj_type
        
        Private zdrojFieldSpecified As Boolean
        
        ''' <summary>
        ''' This holds the element's text content instead of a child element, through the XmlText
        ''' mapping on Value.
        ''' </summary>
        Private valueField As String
        
        ''' <summary>
        ''' This uses the same date-only attribute mapping as texty.dod, and the same rule that the
        ''' value is written only when dodSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' ddo here follows the same rule: the time part is dropped, and it is written only with
        ''' ddoSpecified True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The zdroj attribute on a single text item is paired with zdrojSpecified below.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText puts this string between the element's start and end tags. For example, a T
        ''' element with text "abc" and a dod attribute gives Value "abc", dod set and dodSpecified
        ''' True.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("D8E03E24-4512-4492-8036-53B24946DD7C", "A96E0D4F-C5FF-40E5-A178-2E466C7804BB", "CAAD6556-9650-4ADC-86AD-037581F94F59")>  _
    Partial Public Class kod_nace
        
        Public Const ClassId As String = "D8E03E24-4512-4492-8036-53B24946DD7C"
        
        Public Const InterfaceId As String = "A96E0D4F-C5FF-40E5-A178-2E466C7804BB"
        
        Public Const EventsId As String = "CAAD6556-9650-4ADC-86AD-037581F94F59"
        
        ''' <summary>
        ''' kod_nace has the same shape as textType: optional dod, ddo and zdroj attributes around a
        ''' text value. Each attribute has its own Specified flag.
        ''' </summary>
        Private dodField As Date
        
        Private dodFieldSpecified As Boolean
        
        Private ddoField As Date
        
        Private ddoFieldSpecified As Boolean
        
        Private zdrojField As zdroj_type
        
        Private zdrojFieldSpecified As Boolean
        
        Private valueField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this is left False, dod is not written and any date assigned to it is silently
        ''' ignored in output.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The zdroj attribute on a single code entry is written only when zdrojSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The code itself is the element's text content, not an attribute or child element.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("130D730C-18F8-46B1-83A4-AAF42DB400C5", "4B591AD2-1B46-4604-B0B0-8B9CD4D121C7", "9ECB69FB-EA82-4021-82F1-3972AE8DD217")>  _
    Partial Public Class nace
        
        Public Const ClassId As String = "130D730C-18F8-46B1-83A4-AAF42DB400C5"
        
        Public Const InterfaceId As String = "4B591AD2-1B46-4604-B0B0-8B9CD4D121C7"
        
        Public Const EventsId As String = "9ECB69FB-EA82-4021-82F1-3972AE8DD217"
        
        ''' <summary>
        ''' This holds the list of kod_nace entries. Its XML shape is set by the XmlArrayItem
        ''' mapping on the NACE property.
        ''' </summary>
        Private nACEField() As kod_nace
        
        Private nazev_NACEField As String
        
        ''' <summary>
        ''' With XmlArrayItem and no XmlElement, the array is wrapped: one outer NACE element holds
        ''' one inner NACE element per item. This differs from texty.T, whose items sit directly in
        ''' the parent.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("NACE", IsNullable:=false)>  _
        Public Property NACE() As kod_nace()
            Get
                Return Me.nACEField
            End Get
            Set
                Me.nACEField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is an unannotated string, written as a child element after the NACE wrapper because
        ''' that is its declaration order.
        ''' </summary>
        Public Property Nazev_NACE() As String
            Get
                Return Me.nazev_NACEField
            End Get
            Set
                Me.nazev_NACEField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("CDE5EEFB-2AE8-4A0A-8961-25EABFC8542A", "DFB94DF6-249A-4816-969A-05219D11E38E", "330359D8-D144-4BD6-B1F1-F7809D446D69")>  _
    Partial Public Class kod_okec
        
        Public Const ClassId As String = "CDE5EEFB-2AE8-4A0A-8961-25EABFC8542A"
        
        Public Const InterfaceId As String = "DFB94DF6-249A-4816-969A-05219D11E38E"
        
        Public Const EventsId As String = "330359D8-D144-4BD6-B1F1-F7809D446D69"
        
        ''' <summary>
        ''' kod_okec has the same members and mappings as kod_nace: optional dated, sourced
        ''' attributes and a text value.
        ''' </summary>
        Private dodField As Date
        
        Private dodFieldSpecified As Boolean
        
        Private ddoField As Date
        
        Private ddoFieldSpecified As Boolean
        
        Private zdrojField As zdroj_type
        
        Private zdrojFieldSpecified As Boolean
        
        Private valueField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the presence flag for dod on this code entry. It is False until it is set or
        ''' until the dod attribute is read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this is False on output, the ddo attribute is omitted whatever value ddo holds.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The code text is stored as element content through XmlText.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("3F306941-C374-4928-8FF8-A2B994626748", "0AC7F8D2-9E1B-42B5-821A-2E3C4933A3BB", "E6AEE686-EEE6-4D52-AE7E-C9A59DA3B7B2")>  _
    Partial Public Class okec
        
        Public Const ClassId As String = "3F306941-C374-4928-8FF8-A2B994626748"
        
        Public Const InterfaceId As String = "0AC7F8D2-9E1B-42B5-821A-2E3C4933A3BB"
        
        Public Const EventsId As String = "E6AEE686-EEE6-4D52-AE7E-C9A59DA3B7B2"
        
        ''' <summary>
        ''' This holds the OKEC entries. As with nace, they are written inside a wrapper element
        ''' whose items are each named OKEC.
        ''' </summary>
        Private oKECField() As kod_okec
        
        Private noField As String
        
        ''' <summary>
        ''' IsNullable False means the item elements carry no xsi:nil marking. The wrapper element
        ''' is still named after this property.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("OKEC", IsNullable:=false)>  _
        Public Property OKEC() As kod_okec()
            Get
                Return Me.oKECField
            End Get
            Set
                Me.oKECField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is a plain string written as a child element named NO, following the OKEC wrapper
        ''' in declaration order.
        ''' </summary>
        Public Property NO() As String
            Get
                Return Me.noField
            End Get
            Set
                Me.noField = value
            End Set
        End Property
    End Class
End Namespace
