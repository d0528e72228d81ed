' Defines XML-serializable data classes for the ISO 20022 pain.001.001.03 namespace, covering
' regulatory reporting, payment purpose, creditor agent instructions, creditor party data and
' organisation or person identification. Each class keeps its values in private fields behind
' plain properties and is also exposed to COM through the GUIDs in its ComClass attribute. The
' objects nest into a tree: RegulatoryReporting3 holds a RegulatoryAuthority2,
' PartyIdentification32_CNB_Cdtr holds a Party6Choice, and Party6Choice holds
' OrganisationIdentification4 or PersonIdentification5 entries. Optional enum values are paired
' with a Specified flag that the XmlSerializer checks before writing them. Party6Choice also adds
' helper methods that grow and read its item array, which is stored in a field typed Object and so
' is resized and indexed late bound under Option Strict Off.
Option Strict Off
Option Explicit On

Imports System


''' <summary>
''' XmlType places this type's elements in the pain.001.001.03 namespace when serialized, and the
''' three GUIDs given to ComClass must stay equal to the ClassId, InterfaceId and EventsId constants
''' declared inside the class.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("C21F1F94-E9CC-45CC-B098-65C6497A32DA", "B0D424F0-2DB4-4100-AAEA-F9D16B63376A", "CE5B8EB0-79B0-4C3F-BBE4-A96E3EB91729")>  _
Public Class RegulatoryAuthority2
    
    ''' <summary>
    ''' COM clients find this class by these GUIDs, so changing one breaks registrations and clients
    ''' built against the old value; the same rule holds for the constants of every class in this
    ''' file.
    ''' </summary>
    Public Const ClassId As String = "C21F1F94-E9CC-45CC-B098-65C6497A32DA"
    
    Public Const InterfaceId As String = "B0D424F0-2DB4-4100-AAEA-F9D16B63376A"
    
    Public Const EventsId As String = "CE5B8EB0-79B0-4C3F-BBE4-A96E3EB91729"
    
    ''' <summary>
    ''' Both fields start as Nothing, and the XmlSerializer writes no element for a Nothing string,
    ''' so an authority with only a country set produces just a Ctry element.
    ''' </summary>
    Private nmField As String
    
    Private ctryField As String
    
    '''<comentars>poznámka k řádku typu 2.31 v položce Authrty/Nm</comentars> 
    Public Property Nm() As String
        Get
            Return Me.nmField
        End Get
        Set
            Me.nmField = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.32 v položce Authrty/Ctry</comentars> 
    Public Property Ctry() As String
        Get
            Return Me.ctryField
        End Get
        Set
            Me.ctryField = Value
        End Set
    End Property
End Class

''' <summary>
''' Groups one reporting indicator, one authority and any number of structured details; no property
''' checks its value, so the XML holds exactly what callers assign.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("A96B0464-7506-4DA3-AED9-DE185A90AF72", "BC9025AC-10D1-4B3B-A80F-38A6D3A29A82", "A1A6E2E8-6E2E-4935-A2FC-2FF0F2E5CC63")>  _
Public Class RegulatoryReporting3
    
    Public Const ClassId As String = "A96B0464-7506-4DA3-AED9-DE185A90AF72"
    
    Public Const InterfaceId As String = "BC9025AC-10D1-4B3B-A80F-38A6D3A29A82"
    
    Public Const EventsId As String = "A1A6E2E8-6E2E-4935-A2FC-2FF0F2E5CC63"
    
    ''' <summary>
    ''' An enum is a value type and is never Nothing, so this field alone cannot show that no
    ''' indicator was chosen; the flag declared next records that.
    ''' </summary>
    Private dbtCdtRptgIndField As RegulatoryReportingType1Code
    
    Private dbtCdtRptgIndFieldSpecified As Boolean
    
    Private authrtyField As RegulatoryAuthority2
    
    Private dtlsField() As StructuredRegulatoryReporting3
    
    '''<comentars>poznámka k řádku typu 2.17 v položce DbtCdtRptgInd</comentars> 
    Public Property DbtCdtRptgInd() As RegulatoryReportingType1Code
        Get
            Return Me.dbtCdtRptgIndField
        End Get
        Set
            Me.dbtCdtRptgIndField = Value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps this flag out of the XML, and by the serializer's Specified naming rule
    ''' DbtCdtRptgInd is written only while this is True and the flag is set to True when the
    ''' element is read. A caller who sets DbtCdtRptgInd but leaves this False gets no indicator in
    ''' the output.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DbtCdtRptgIndSpecified() As Boolean
        Get
            Return Me.dbtCdtRptgIndFieldSpecified
        End Get
        Set
            Me.dbtCdtRptgIndFieldSpecified = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.18 v položce Authrty</comentars> 
    Public Property Authrty() As RegulatoryAuthority2
        Get
            Return Me.authrtyField
        End Get
        Set
            Me.authrtyField = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.19 v položce Dtls</comentars> 
    <System.Xml.Serialization.XmlElementAttribute("Dtls")>  _
    Public Property Dtls() As StructuredRegulatoryReporting3()
        Get
            Return Me.dtlsField
        End Get
        Set
            Me.dtlsField = Value
        End Set
    End Property
End Class

''' <summary>
''' Carries a single purpose code string; nothing here checks the code, so any string set on Cd is
''' serialized as given, and Nothing omits the element.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("383C1C4D-767B-46B0-987F-6C166778EA18", "30FC327C-91F6-4B70-94E5-A41E5FF1E0C8", "27B563E9-CDAA-44F3-AAB1-64BECDCF875F")>  _
Public Class Purpose2Choice_CNB
    
    Public Const ClassId As String = "383C1C4D-767B-46B0-987F-6C166778EA18"
    
    Public Const InterfaceId As String = "30FC327C-91F6-4B70-94E5-A41E5FF1E0C8"
    
    Public Const EventsId As String = "27B563E9-CDAA-44F3-AAB1-64BECDCF875F"
    
    Private cdField As String
    
    '''<remarks>
    '''Codes externes pouzitelne v SEPA
    '''</remarks> 
    '''<comentars>poznámka k řádku typu 2.47 v položce Purp/Cd</comentars> 
    Public Property Cd() As String
        Get
            Return Me.cdField
        End Get
        Set
            Me.cdField = Value
        End Set
    End Property
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("64D8DF1D-7FDF-4AC0-AC5B-2829AEE2D06E", "EE45BFE5-CB8C-43D3-A109-86D4753F05B7", "749A2D11-551A-4B83-B7EE-03957F19D506")>  _
Public Class InstructionForCreditorAgent1
    
    Public Const ClassId As String = "64D8DF1D-7FDF-4AC0-AC5B-2829AEE2D06E"
    
    Public Const InterfaceId As String = "EE45BFE5-CB8C-43D3-A109-86D4753F05B7"
    
    Public Const EventsId As String = "749A2D11-551A-4B83-B7EE-03957F19D506"
    
    ''' <summary>
    ''' Paired with CdSpecified below: Cd reaches the XML only while that flag is True, whereas
    ''' InstrInf, a string, is written whenever it is not Nothing.
    ''' </summary>
    Private cdField As Instruction3Code
    
    Private cdFieldSpecified As Boolean
    
    Private instrInfField As String
    
    '''<remarks>
    '''[n.a.] = dle specifik CNB Vypisuje se pro elektronicke platby.Specifikuje instrukci, ktera je predana mezi platebnimi agenty. Vse ostatni informace jsou v nasledujicim bloku instrInfField tohoto dokumentu.
    '''Musi byt vyplnene pouze pro specificke situace v procesu zpracovani platby. Nema byt pouzivane pro typicke zpracovani.Pro cross-border i intra-country blokujeme pouziti SDVA
    '''</remarks> 
    '''<comentars>poznámka k řádku typu 2.7 v položce InstrForCdtrAgt/Cd</comentars> 
    Public Property Cd() As Instruction3Code
        Get
            Return Me.cdField
        End Get
        Set
            Me.cdField = Value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property CdSpecified() As Boolean
        Get
            Return Me.cdFieldSpecified
        End Get
        Set
            Me.cdFieldSpecified = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.11 v položce InstrForCdtrAgt/InstrInf</comentars> 
    Public Property InstrInf() As String
        Get
            Return Me.instrInfField
        End Get
        Set
            Me.instrInfField = Value
        End Set
    End Property
End Class

''' <summary>
''' Holds the creditor's name, postal address, identification, country of residence and contact
''' details; every member is a reference that may stay Nothing, and each one left Nothing is simply
''' omitted from the XML.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("7761189A-0449-4A21-948D-84462C083D62", "A6D9641A-02B2-4C99-BE5B-4341EF23C92D", "C720A571-6095-46E9-AD49-EF69AD14B9E5")>  _
Public Class PartyIdentification32_CNB_Cdtr
    
    Public Const ClassId As String = "7761189A-0449-4A21-948D-84462C083D62"
    
    Public Const InterfaceId As String = "A6D9641A-02B2-4C99-BE5B-4341EF23C92D"
    
    Public Const EventsId As String = "C720A571-6095-46E9-AD49-EF69AD14B9E5"
    
    Private nmField As String
    
    Private pstlAdrField As PostalAddress6
    
    Private idField As Party6Choice
    
    Private ctryOfResField As String
    
    Private ctctDtlsField As ContactDetails2
    
    '''<comentars>poznámka k řádku typu 2.98 v položce Cdtr/Nm</comentars> 
    Public Property Nm() As String
        Get
            Return Me.nmField
        End Get
        Set
            Me.nmField = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.99 v položce Cdtr/PstlAdr</comentars> 
    Public Property PstlAdr() As PostalAddress6
        Get
            Return Me.pstlAdrField
        End Get
        Set
            Me.pstlAdrField = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.100 v položce Cdtr/Id</comentars> 
    Public Property Id() As Party6Choice
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.101 v položce Cdtr/CtryOfRes</comentars> 
    Public Property CtryOfRes() As String
        Get
            Return Me.ctryOfResField
        End Get
        Set
            Me.ctryOfResField = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.102 v položce Cdtr/CtctDtls</comentars> 
    Public Property CtctDtls() As ContactDetails2
        Get
            Return Me.ctctDtlsField
        End Get
        Set
            Me.ctctDtlsField = Value
        End Set
    End Property
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("7F04BCE6-1AC8-4AA3-BBDB-9C7C21B83F59", "51911BB8-5166-4588-9D0B-BB9568873C84", "1A366ED4-E527-4E0C-9038-85C8FFD3007D")>  _
Public Class Party6Choice
    
    Public Const ClassId As String = "7F04BCE6-1AC8-4AA3-BBDB-9C7C21B83F59"
    
    Public Const InterfaceId As String = "51911BB8-5166-4588-9D0B-BB9568873C84"
    
    Public Const EventsId As String = "1A366ED4-E527-4E0C-9038-85C8FFD3007D"
    
    ''' <summary>
    ''' At run time this holds an Object() array even though it is declared Object; the Item getter
    ''' casts it back with CType, which returns Nothing while the field is still Nothing.
    ''' </summary>
    Private itemField As Object
    
    ''' <summary>
    ''' Only a scratch copy of the array length: ItemFieldAdd and GetItemField each overwrite it
    ''' from the array before using it, so a stale value here never affects their results.
    ''' </summary>
    Private itemFieldCount As Integer
    
    ''' <summary>
    ''' The serializer chooses each entry's element name by its run-time type,
    ''' OrganisationIdentification4 as OrgId and PersonIdentification5 as PrvtId, and on reading
    ''' builds one entry of that type per OrgId or PrvtId element, in document order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("OrgId", GetType(OrganisationIdentification4)),  _
     System.Xml.Serialization.XmlElementAttribute("PrvtId", GetType(PersonIdentification5))>  _
    Public Property Item() As Object()
        Get
            Return CType(Me.itemField,Object())
        End Get
        Set
            ' Assigning replaces the array reference; a later ItemFieldAdd copies it into a larger
            ' array through ReDim Preserve, so the array the caller passed in is left unchanged.
            Me.itemField = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Appends one identifier and grows the backing array by exactly one slot per call. The
    ''' count field is first resynchronised with the array length, so items assigned through
    ''' Item are kept.
    ''' </summary>
    Public Function ItemFieldAdd(ByVal aItemField As Object) As Boolean
        ' Becomes True only after the new item is stored; any failure is rethrown, so a call
        ' either returns True or throws and never returns False.
        Dim lResult As Boolean = False
        ' Resynchronising first keeps items set through Item: after Item is assigned a two-element
        ' array the count becomes 2, not whatever an earlier call left behind.
        Me.itemFieldCount = Me.GetLengthItemsField()
        ' Example: with two items the count goes from 2 to 3, ReDim Preserve makes upper bound 2
        ' while keeping slots 0 and 1, and the new item lands in slot 2; with the field still
        ' Nothing the count goes from 0 to 1 and a one-slot array is created.
        Me.itemFieldCount+=1
        Try 
            ' Each call copies the whole array into a new one, so adding n items one at a time
            ' does work that grows with n squared.
            ReDim Preserve Me.itemField(Me.itemFieldCount - 1)
            Me.itemField(Me.itemFieldCount - 1) = aItemField
            lResult = true
        Catch lEx As Exception 
            Throw lEx
        End Try
        Return lResult
    End Function
    
    Public Function GetItemField(ByVal aIndex As Integer) As Object
        Dim lResult As Object = Nothing
        Try 
            ' The late-bound Length throws NullReferenceException when no items exist; unlike
            ' GetLengthItemsField, the general catch here rethrows it instead of treating the list
            ' as empty.
            Me.itemFieldCount = Me.itemField.Length
            ' Only the upper bound is checked: index 2 on a two-item array throws this exception
            ' naming 1 as the largest index, while a negative index passes this test and fails at
            ' the array access with the runtime's own index exception.
            If (aIndex > (Me.itemFieldCount - 1)) Then 
                Throw New Exception("Dotaz na prvek " & CStr(aIndex) & " ze seznamu itemField je mimo rozsah. Maximální index v seznamu itemField je " & CStr((Me.itemFieldCount - 1)) & ".")
            End If
            lResult = itemField(aIndex)
        Catch lEx As Exception 
            Throw lEx
        End Try
        Return lResult
    End Function
    
    ''' <summary>
    ''' Returns the number of identifiers, which is 0 when nothing has yet been assigned through
    ''' Item or added through ItemFieldAdd.
    ''' </summary>
    Public Function GetLengthItemsField() As Integer
        Dim lResult As Integer = 0
        Try 
            lResult = itemField.Length
        Catch lNoInit As System.NullReferenceException 
            lResult = 0
        Catch lEx As Exception 
            Throw lEx
        End Try
        Return lResult
    End Function
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("79E9C9E7-962B-43EB-9CCD-ED2675A36A66", "B9A3BE42-CAAE-49A4-B28B-EE81962567E3", "62DD19A7-3E7D-4041-8AB8-36458294C7BE")>  _
Public Class OrganisationIdentification4
    
    Public Const ClassId As String = "79E9C9E7-962B-43EB-9CCD-ED2675A36A66"
    
    Public Const InterfaceId As String = "B9A3BE42-CAAE-49A4-B28B-EE81962567E3"
    
    Public Const EventsId As String = "62DD19A7-3E7D-4041-8AB8-36458294C7BE"
    
    ''' <summary>
    ''' BICOrBEI and Othr are independent fields; this class does not stop both from being set, and
    ''' the serializer writes each one that is not Nothing.
    ''' </summary>
    Private bICOrBEIField As String
    
    Private othrField As GenericOrganisationIdentification1
    
    Public Property BICOrBEI() As String
        Get
            Return Me.bICOrBEIField
        End Get
        Set
            Me.bICOrBEIField = Value
        End Set
    End Property
    
    Public Property Othr() As GenericOrganisationIdentification1
        Get
            Return Me.othrField
        End Get
        Set
            Me.othrField = Value
        End Set
    End Property
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("36BF62B4-C085-4F0F-BDD5-5EF42E47E519", "A1227FF2-BF7B-4172-A510-B3D817E040D7", "B043C13F-2FFB-4ED4-B85A-6B72C37AC1DA")>  _
Public Class GenericOrganisationIdentification1
    
    Public Const ClassId As String = "36BF62B4-C085-4F0F-BDD5-5EF42E47E519"
    
    Public Const InterfaceId As String = "A1227FF2-BF7B-4172-A510-B3D817E040D7"
    
    Public Const EventsId As String = "B043C13F-2FFB-4ED4-B85A-6B72C37AC1DA"
    
    Private idField As String
    
    ''' <summary>
    ''' The scheme name is a choice object whose single string is written as Cd or Prtry, as decided
    ''' by its ItemElementName.
    ''' </summary>
    Private schmeNmField As OrganisationIdentificationSchemeName1Choice
    
    ''' <summary>
    ''' Issr is an ordinary optional string; left Nothing, it is omitted from the XML.
    ''' </summary>
    Private issrField As String
    
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = Value
        End Set
    End Property
    
    Public Property SchmeNm() As OrganisationIdentificationSchemeName1Choice
        Get
            Return Me.schmeNmField
        End Get
        Set
            Me.schmeNmField = Value
        End Set
    End Property
    
    Public Property Issr() As String
        Get
            Return Me.issrField
        End Get
        Set
            Me.issrField = Value
        End Set
    End Property
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("325220FC-C31B-432C-8C21-35FCF47E981B", "A7C81F11-C7CF-4567-996E-C00EFF43490D", "2BFBF7C5-B94D-4F52-8F5B-EAEF895A1A48")>  _
Public Class OrganisationIdentificationSchemeName1Choice
    
    Public Const ClassId As String = "325220FC-C31B-432C-8C21-35FCF47E981B"
    
    Public Const InterfaceId As String = "A7C81F11-C7CF-4567-996E-C00EFF43490D"
    
    Public Const EventsId As String = "2BFBF7C5-B94D-4F52-8F5B-EAEF895A1A48"
    
    ''' <summary>
    ''' Cd and Prtry are both strings, so the value's type cannot tell the serializer which element
    ''' to use; ItemElementName carries that choice instead.
    ''' </summary>
    Private itemField As String
    
    Private itemElementNameField As ItemChoiceType
    
    ''' <summary>
    ''' XmlChoiceIdentifier makes the serializer read ItemElementName to pick the element name when
    ''' writing and set ItemElementName from the element found when reading, so the two properties
    ''' must always be set together.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Cd", GetType(String)),  _
     System.Xml.Serialization.XmlElementAttribute("Prtry", GetType(String)),  _
     System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemElementName")>  _
    Public Property Item() As String
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = Value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the selector itself out of the XML; it only steers how Item is named.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ItemElementName() As ItemChoiceType
        Get
            Return Me.itemElementNameField
        End Get
        Set
            ' If this is never assigned, the field keeps the enum's default value and Item is
            ' written under whatever element that default names.
            Me.itemElementNameField = Value
        End Set
    End Property
End Class

''' <summary>
''' Identifies a private person by date and place of birth or by another identifier; both are plain
''' references, and nothing here limits a caller to one of them.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Serializable(),  _
 Microsoft.VisualBasic.ComClassAttribute("518D3A2D-9920-45D6-A221-DB6C7974A881", "37CE9261-2D99-4B93-9432-488BE9FD85B9", "6202A6C0-9640-4A2A-9DBE-3C690A07EB6F")>  _
Public Class PersonIdentification5
    
    Public Const ClassId As String = "518D3A2D-9920-45D6-A221-DB6C7974A881"
    
    Public Const InterfaceId As String = "37CE9261-2D99-4B93-9432-488BE9FD85B9"
    
    Public Const EventsId As String = "6202A6C0-9640-4A2A-9DBE-3C690A07EB6F"
    
    ''' <summary>
    ''' Left Nothing, no DtAndPlcOfBirth element is written, and the same holds for Othr below.
    ''' </summary>
    Private dtAndPlcOfBirthField As DateAndPlaceOfBirth
    
    Private othrField As GenericPersonIdentification1
    
    '''<comentars>poznámka k řádku typu 2.62 v položce DtAndPlcOfBirth</comentars> 
    Public Property DtAndPlcOfBirth() As DateAndPlaceOfBirth
        Get
            Return Me.dtAndPlcOfBirthField
        End Get
        Set
            Me.dtAndPlcOfBirthField = Value
        End Set
    End Property
    
    '''<comentars>poznámka k řádku typu 2.63 v položce Othr</comentars> 
    Public Property Othr() As GenericPersonIdentification1
        Get
            Return Me.othrField
        End Get
        Set
            Me.othrField = Value
        End Set
    End Property
End Class
