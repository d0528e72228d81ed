''' <summary>
''' Defines plain data holders that XmlSerializer maps to elements of the ISO 20022 pain.001.001.03
''' namespace, and that the ComClass attribute also exposes to COM clients. Each property only reads
''' or writes its private backing field, so the shape of the XML comes from the attributes. DataType
''' date drops the time part, XmlIgnore hides the Specified flags that gate optional value-type
''' elements, and the choice types pick an element name either from an enum or from an item's
''' runtime type. Objects nest by reference, and a Nothing reference leaves its element out. The
''' only input check is in the delivery-method setter, which accepts Nothing or an array of exactly
''' one item.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(DateAndPlaceOfBirth.ClassId, DateAndPlaceOfBirth.InterfaceId, DateAndPlaceOfBirth.EventsId)>  _
Public Class DateAndPlaceOfBirth

    ''' <summary>
    ''' These GUID strings feed the ComClass attribute as the class, interface and events
    ''' identifiers. COM clients bind to these values, so changing one makes the type look new to
    ''' anything registered against the old identifiers; every class below follows the same pattern.
    ''' </summary>
    Public Const ClassId As String = "79FD030F-FA84-439A-9985-7998E9FA700A"
    Public Const InterfaceId As String = "7839BAB9-3B52-443D-BD6A-8061D1FDDC01"
    Public Const EventsId As String = "223AFB82-7CD6-44A8-BA6F-A25DBD5D1D67"
    
    ''' <summary>
    ''' BirthDt has no Specified companion, so XmlSerializer writes it on every serialization, and
    ''' an instance left unset emits the Date default as 0001-01-01.
    ''' </summary>
    Private birthDtField As Date
    
    Private prvcOfBirthField As String
    
    Private cityOfBirthField As String
    
    Private ctryOfBirthField As String
    
    ''' <summary>
    ''' DataType date makes XmlSerializer write only the calendar part. For example, 1980-05-17
    ''' 14:30 becomes &lt;BirthDt&gt;1980-05-17&lt;/BirthDt&gt;, and reading a bare date back gives
    ''' a midnight time.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property BirthDt() As Date
        Get
            Return Me.birthDtField
        End Get
        Set
            Me.birthDtField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The three place strings are reference elements. Leaving one as Nothing omits it from the
    ''' XML, while an empty string still writes an empty element.
    ''' </summary>
    Public Property PrvcOfBirth() As String
        Get
            Return Me.prvcOfBirthField
        End Get
        Set
            Me.prvcOfBirthField = value
        End Set
    End Property
    
    Public Property CityOfBirth() As String
        Get
            Return Me.cityOfBirthField
        End Get
        Set
            Me.cityOfBirthField = value
        End Set
    End Property
    
    Public Property CtryOfBirth() As String
        Get
            Return Me.ctryOfBirthField
        End Get
        Set
            Me.ctryOfBirthField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create instances while reading,
    ''' and COM creation through ComClass needs one as well. Every class below repeats it for the
    ''' same reasons.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Identifies a person by an Id string, an optional scheme and an optional issuer. The scheme comes
''' from the choice type defined next, which names it either by code or by proprietary text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(GenericPersonIdentification1.ClassId, GenericPersonIdentification1.InterfaceId, GenericPersonIdentification1.EventsId)>  _
Public Class GenericPersonIdentification1

    Public Const ClassId As String = "B2812FB1-3ED1-45D4-99D0-FF49C957B3AB"
    Public Const InterfaceId As String = "FFC964F5-DB49-4012-B29F-0A2C4BA94AE1"
    Public Const EventsId As String = "A559426F-B5BD-4DE3-A08A-448DB8274A38"

    Private idField As String

    ''' <summary>
    ''' A Nothing SchmeNm omits the scheme element. When it is set, the choice object's
    ''' ItemElementName must agree with the kind of value its Item holds.
    ''' </summary>
    Private schmeNmField As PersonIdentificationSchemeName1Choice

    Private issrField As String

    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property

    Public Property SchmeNm() As PersonIdentificationSchemeName1Choice
        Get
            Return Me.schmeNmField
        End Get
        Set
            Me.schmeNmField = value
        End Set
    End Property

    Public Property Issr() As String
        Get
            Return Me.issrField
        End Get
        Set
            Me.issrField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(PersonIdentificationSchemeName1Choice.ClassId, PersonIdentificationSchemeName1Choice.InterfaceId, PersonIdentificationSchemeName1Choice.EventsId)>  _
Public Class PersonIdentificationSchemeName1Choice

    Public Const ClassId As String = "287D2B94-D5E9-4C2F-8C16-FE4C66C2D06E"
    Public Const InterfaceId As String = "31271975-79CE-44BA-A5E7-1F50B767292B"
    Public Const EventsId As String = "B8F40AFE-F23D-4D53-A2F2-73F89383A9CA"

    ''' <summary>
    ''' Both candidate elements are typed String, so the runtime type of Item can't tell Cd from
    ''' Prtry. The serializer reads the element name from ItemElementName instead.
    ''' </summary>
    Private itemField As String

    Private itemElementNameField As ItemChoiceType1

    ''' <summary>
    ''' XmlChoiceIdentifier points at ItemElementName, whose ItemChoiceType1 value selects the
    ''' element that is written. This relies on that enum's members matching the names Cd and Prtry.
    ''' Set the selector before serializing, because an untouched instance carries the enum's zero
    ''' value. On reading, the serializer fills both Item and ItemElementName from the element it
    ''' found.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Cd", GetType(String)),  _
     System.Xml.Serialization.XmlElementAttribute("Prtry", GetType(String)),  _
     System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemElementName")>  _
    Public Property Item() As String
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the selector out of the XML, so it only steers how Item is named.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ItemElementName() As ItemChoiceType1
        Get
            Return Me.itemElementNameField
        End Get
        Set
            Me.itemElementNameField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(ContactDetails2.ClassId, ContactDetails2.InterfaceId, ContactDetails2.EventsId)>  _
Public Class ContactDetails2

    Public Const ClassId As String = "D3F1C156-54AC-4DF6-ADE5-E881906FA633"
    Public Const InterfaceId As String = "33028CB8-B495-4BE3-B529-6FE81F9719F7"
    Public Const EventsId As String = "F20193D8-3507-4D7F-B2B9-03E53AA3728C"

    ''' <summary>
    ''' NmPrfx is an enum and can't be Nothing. XmlSerializer writes it only while NmPrfxSpecified
    ''' is True, so setting NmPrfx alone produces no element.
    ''' </summary>
    Private nmPrfxField As NamePrefix1Code

    Private nmPrfxFieldSpecified As Boolean

    Private nmField As String
    
    Private phneNbField As String
    
    Private mobNbField As String
    
    Private faxNbField As String
    
    Private emailAdrField As String
    
    Private othrField As String
    
    Public Property NmPrfx() As NamePrefix1Code
        Get
            Return Me.nmPrfxField
        End Get
        Set
            Me.nmPrfxField = value
        End Set
    End Property
    
    ''' <summary>
    ''' This follows the serializer's Specified naming convention and is hidden by XmlIgnore. On
    ''' reading, the serializer sets it to True when an NmPrfx element was present and leaves it
    ''' False otherwise.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property NmPrfxSpecified() As Boolean
        Get
            Return Me.nmPrfxFieldSpecified
        End Get
        Set
            Me.nmPrfxFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' The remaining contact strings are each omitted when Nothing. None of them is checked for
    ''' format or length here.
    ''' </summary>
    Public Property Nm() As String
        Get
            Return Me.nmField
        End Get
        Set
            Me.nmField = value
        End Set
    End Property

    Public Property PhneNb() As String
        Get
            Return Me.phneNbField
        End Get
        Set
            Me.phneNbField = value
        End Set
    End Property
    
    Public Property MobNb() As String
        Get
            Return Me.mobNbField
        End Get
        Set
            Me.mobNbField = value
        End Set
    End Property
    
    Public Property FaxNb() As String
        Get
            Return Me.faxNbField
        End Get
        Set
            Me.faxNbField = value
        End Set
    End Property
    
    Public Property EmailAdr() As String
        Get
            Return Me.emailAdrField
        End Get
        Set
            Me.emailAdrField = value
        End Set
    End Property
    
    Public Property Othr() As String
        Get
            Return Me.othrField
        End Get
        Set
            Me.othrField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Identifies the creditor agent institution by a BIC alone. The string is stored exactly as given,
''' with no format check.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(FinancialInstitutionIdentification7_CNB_CdtrAgt.ClassId, FinancialInstitutionIdentification7_CNB_CdtrAgt.InterfaceId, FinancialInstitutionIdentification7_CNB_CdtrAgt.EventsId)>  _
Public Class FinancialInstitutionIdentification7_CNB_CdtrAgt

    Public Const ClassId As String = "C20AF21A-443A-4A5B-AF69-38A3A4002726"
    Public Const InterfaceId As String = "03CCF67B-2F5F-45D8-8617-49F395FBE486"
    Public Const EventsId As String = "61AAF549-1B96-4377-9508-3397E26FE33F"
    
    Private bICField As String
    
    Public Property BIC() As String
        Get
            Return Me.bICField
        End Get
        Set
            Me.bICField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Wraps the institution identification and optional branch data. A Nothing FinInstnId leaves the
''' institution element out just as a Nothing BrnchId does, so a caller must set it for any
''' institution data to appear.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(BranchAndFinancialInstitutionIdentification4_CNB_CdtrAgt.ClassId, BranchAndFinancialInstitutionIdentification4_CNB_CdtrAgt.InterfaceId, BranchAndFinancialInstitutionIdentification4_CNB_CdtrAgt.EventsId)>  _
Public Class BranchAndFinancialInstitutionIdentification4_CNB_CdtrAgt

    Public Const ClassId As String = "C96BF3FF-EFA3-49C9-8115-6B27A0B0EC50"
    Public Const InterfaceId As String = "9F0B05B8-6FCA-4465-9A00-E7B4C1D8D4B5"
    Public Const EventsId As String = "4FF79F75-8752-4C80-811E-81D62A033994"
    
    Private finInstnIdField As FinancialInstitutionIdentification7_CNB_CdtrAgt
    
    Private brnchIdField As BranchData2
    
    Public Property FinInstnId() As FinancialInstitutionIdentification7_CNB_CdtrAgt
        Get
            Return Me.finInstnIdField
        End Get
        Set
            Me.finInstnIdField = value
        End Set
    End Property
    
    Public Property BrnchId() As BranchData2
        Get
            Return Me.brnchIdField
        End Get
        Set
            Me.brnchIdField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Describes a branch by Id, name and a PostalAddress6 address, each omitted from the XML when
''' Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(BranchData2.ClassId, BranchData2.InterfaceId, BranchData2.EventsId)>  _
Public Class BranchData2

    Public Const ClassId As String = "B1284CFC-2D37-4337-9AE8-C398E6E47EDF"
    Public Const InterfaceId As String = "817C7E5D-A1E9-45E4-9037-5F1B1C93953B"
    Public Const EventsId As String = "1C6D7845-BFF5-4549-B1AC-59D0A64B75FD"
    
    Private idField As String
    
    Private nmField As String
    
    Private pstlAdrField As PostalAddress6
    
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    Public Property Nm() As String
        Get
            Return Me.nmField
        End Get
        Set
            Me.nmField = value
        End Set
    End Property
    
    Public Property PstlAdr() As PostalAddress6
        Get
            Return Me.pstlAdrField
        End Get
        Set
            Me.pstlAdrField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(ChequeDeliveryMethod1Choice.ClassId, ChequeDeliveryMethod1Choice.InterfaceId, ChequeDeliveryMethod1Choice.EventsId)>  _
Public Class ChequeDeliveryMethod1Choice

    Public Const ClassId As String = "D6FD362A-70BB-4BB4-A1C9-7CC6F5138295"
    Public Const InterfaceId As String = "A0DC9827-9A28-4010-BD41-55C2825F81B1"
    Public Const EventsId As String = "63BCCFFD-24B2-4B88-AC65-AE479494643A"

    ''' <summary>
    ''' The array is stored as a plain Object and the getter casts it back by reference. The getter
    ''' therefore returns the same array instance the setter received, or Nothing.
    ''' </summary>
    Private itemField As Object

    ''' <summary>
    ''' With two XmlElement attributes and no choice identifier, the serializer names each item by
    ''' its runtime type. A ChequeDelivery1Code value is written as Cd and a String as Prtry. An
    ''' item of any other type makes serialization fail.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Cd", GetType(ChequeDelivery1Code)),  _
     System.Xml.Serialization.XmlElementAttribute("Prtry", GetType(String))>  _
    Public Property Item() As Object()
        Get
            Return CType(Me.itemField,Object())
        End Get
        Set
            ' Nothing passes, so the choice can be left without an item. Any non-null array must
            ' have length 1, so an empty array or a two-item array such as {code, "text"} throws
            ' ArgumentException before the field is assigned.
            If (Not (value) Is Nothing) AndAlso (value.Length <> 1) Then
                Throw New System.ArgumentException("DlvryMtd holds exactly one Cd or Prtry entry.", "value")
            End If
            Me.itemField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Describes a cheque payment: type, number, drawer and delivery addresses, delivery method,
''' priority, maturity date and printing details. Its three enum and date members are optional
''' through Specified flags, while the reference members are optional by being Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 ComClass(Cheque6.ClassId, Cheque6.InterfaceId, Cheque6.EventsId)>  _
Public Class Cheque6

    Public Const ClassId As String = "6968FE77-AB17-461A-A596-4FCA55ACBA9F"
    Public Const InterfaceId As String = "B97C0BE1-7F20-4A8A-A850-3DA1FA6C6FB9"
    Public Const EventsId As String = "D464BD0E-82DE-4B4A-8A04-9E7E3C0FB612"
    
    ''' <summary>
    ''' ChqTp, InstrPrty and ChqMtrtyDt are value types, so each pairs with a Boolean flag. The
    ''' serializer writes the value only while its flag is True and sets the flag when it reads the
    ''' element.
    ''' </summary>
    Private chqTpField As ChequeType2Code
    
    Private chqTpFieldSpecified As Boolean
    
    Private chqNbField As String
    
    ''' <summary>
    ''' ChqFr and DlvrTo share the NameAndAddress10 type but are independent references. Assigning
    ''' one instance to both writes its content twice, once under each element name.
    ''' </summary>
    Private chqFrField As NameAndAddress10

    ''' <summary>
    ''' The one-item rule for the delivery method is enforced inside ChequeDeliveryMethod1Choice,
    ''' not by this setter.
    ''' </summary>
    Private dlvryMtdField As ChequeDeliveryMethod1Choice
    
    Private dlvrToField As NameAndAddress10
    
    Private instrPrtyField As Priority2Code
    
    Private instrPrtyFieldSpecified As Boolean
    
    Private chqMtrtyDtField As Date
    
    Private chqMtrtyDtFieldSpecified As Boolean
    
    Private frmsCdField As String
    
    Private memoFldField() As String
    
    Private rgnlClrZoneField As String
    
    Private prtLctnField As String

    Public Property ChqTp() As ChequeType2Code
        Get
            Return Me.chqTpField
        End Get
        Set
            Me.chqTpField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ChqTpSpecified() As Boolean
        Get
            Return Me.chqTpFieldSpecified
        End Get
        Set
            Me.chqTpFieldSpecified = value
        End Set
    End Property
    
    Public Property ChqNb() As String
        Get
            Return Me.chqNbField
        End Get
        Set
            Me.chqNbField = value
        End Set
    End Property

    Public Property ChqFr() As NameAndAddress10
        Get
            Return Me.chqFrField
        End Get
        Set
            Me.chqFrField = value
        End Set
    End Property

    Public Property DlvryMtd() As ChequeDeliveryMethod1Choice
        Get
            Return Me.dlvryMtdField
        End Get
        Set
            Me.dlvryMtdField = value
        End Set
    End Property
    
    Public Property DlvrTo() As NameAndAddress10
        Get
            Return Me.dlvrToField
        End Get
        Set
            Me.dlvrToField = value
        End Set
    End Property
    
    Public Property InstrPrty() As Priority2Code
        Get
            Return Me.instrPrtyField
        End Get
        Set
            Me.instrPrtyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property InstrPrtySpecified() As Boolean
        Get
            Return Me.instrPrtyFieldSpecified
        End Get
        Set
            Me.instrPrtyFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' As with BirthDt, only the date part is written. Here it is also written only when
    ''' ChqMtrtyDtSpecified is True, so an unset maturity date is omitted rather than sent as
    ''' 0001-01-01.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property ChqMtrtyDt() As Date
        Get
            Return Me.chqMtrtyDtField
        End Get
        Set
            Me.chqMtrtyDtField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ChqMtrtyDtSpecified() As Boolean
        Get
            Return Me.chqMtrtyDtFieldSpecified
        End Get
        Set
            Me.chqMtrtyDtFieldSpecified = value
        End Set
    End Property
    
    Public Property FrmsCd() As String
        Get
            Return Me.frmsCdField
        End Get
        Set
            Me.frmsCdField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlElement on an array writes each entry as a sibling element with no wrapper. For example,
    ''' {"A","B"} yields two MemoFld elements, while Nothing or an empty array writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("MemoFld")>  _
    Public Property MemoFld() As String()
        Get
            Return Me.memoFldField
        End Get
        Set
            Me.memoFldField = value
        End Set
    End Property
    
    Public Property RgnlClrZone() As String
        Get
            Return Me.rgnlClrZoneField
        End Get
        Set
            Me.rgnlClrZoneField = value
        End Set
    End Property
    
    Public Property PrtLctn() As String
        Get
            Return Me.prtLctnField
        End Get
        Set
            Me.prtLctnField = value
        End Set
    End Property

    ''' <summary>
    ''' The parameterless constructor serves both XmlSerializer and COM creation. All optional flags
    ''' start False and all references start as Nothing, so a new cheque serializes with only the
    ''' members that have no Specified flag or are otherwise set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
End Class
