Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
imports System
imports System.Xml.Serialization

''' <summary>
''' Holds exactly one string, which is written either as Cd or as Prtry.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
 ComClass(ClearingSystemIdentification2Choice.ClassId, ClearingSystemIdentification2Choice.InterfaceId, ClearingSystemIdentification2Choice.EventsId)> _
Public Class ClearingSystemIdentification2Choice

    ''' <summary>
    ''' The three GUIDs feed the ComClass attribute, which fixes the COM class, interface and events
    ''' identities; changing one breaks COM clients bound to the old identity.
    ''' </summary>
    Public Const ClassId As String = "E796312F-F244-4B15-9C87-6D229D4DEA03"
    Public Const InterfaceId As String = "8B895D10-12EA-47F2-A1BF-3B81E6A13BDD"
    Public Const EventsId As String = "C51CD660-B4D3-47EF-9FE2-F047CE0CC6A4"
    
    ''' <summary>
    ''' Both Cd and Prtry map to String, so the serializer cannot tell from the value's type which
    ''' element to use.
    ''' </summary>
    Private itemField As String
    
    ''' <summary>
    ''' Item's XmlChoiceIdentifier names this member, so the serializer reads it to choose the
    ''' element name on write and sets it on read.
    ''' </summary>
    Private itemElementNameField As ItemChoiceType2
    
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
    Public Property ItemElementName() As ItemChoiceType2
        Get
            ' If it is left unset, it holds the enum's zero value, and that value then decides the
            ' element name.
            Return Me.itemElementNameField
        End Get
        Set
            Me.itemElementNameField = value
        End Set
    End Property
End Class
