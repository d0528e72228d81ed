Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
imports System
imports System.Xml.Serialization

''' <summary>
''' Same shape as ClearingSystemIdentification2Choice, but it is paired with ItemChoiceType3, so the
''' two enums are not interchangeable.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
 ComClass(FinancialIdentificationSchemeName1Choice.ClassId, FinancialIdentificationSchemeName1Choice.InterfaceId, FinancialIdentificationSchemeName1Choice.EventsId)> _
Public Class FinancialIdentificationSchemeName1Choice

    ''' <summary>
    ''' These GUIDs are this class's COM identity through ComClass; changing one invalidates
    ''' registrations made with the old value.
    ''' </summary>
    Public Const ClassId As String = "82C359FC-2356-453F-A356-CADD890B433A"
    Public Const InterfaceId As String = "EA6335A8-A44E-49D6-834B-FFF7CE6518F1"
    Public Const EventsId As String = "63B26DB7-45A4-47AB-9C5B-E39E1EF51472"
    
    ''' <summary>
    ''' There is plain storage with no checks: any string, Nothing included, is kept as given and
    ''' written under the element that itemElementNameField picks.
    ''' </summary>
    Private itemField As String
    
    ''' <summary>
    ''' XmlChoiceIdentifier on Item points at ItemElementName, so this enum value, not the string,
    ''' decides between Cd and Prtry; it must be set together with Item.
    ''' </summary>
    Private itemElementNameField As ItemChoiceType3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Cd", GetType(String)),  _
     System.Xml.Serialization.XmlElementAttribute("Prtry", GetType(String)),  _
     System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemElementName")> _
    Public Property Item() As String
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ItemElementName() As ItemChoiceType3
        Get
            ' XmlIgnore keeps this property from being written as its own element, so its value
            ' reaches the XML only as Item's element name.
            Return Me.itemElementNameField
        End Get
        Set
            Me.itemElementNameField = value
        End Set
    End Property
End Class
