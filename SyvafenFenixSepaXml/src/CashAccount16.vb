' Describes a cash account for the pain.001.001.03 XML model through four members: an
' identification choice, an account type, a currency and a name. Each member sits in a private
' field behind a plain property. Id wraps an AccountIdentification4Choice, so the IBAN is reached
' through Id.IBAN. Tp holds a CashAccountType2, whose item array is filled through that class's
' own add method. No setter validates its input, and members left unassigned stay Nothing and are
' left out of the serialized XML.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
imports System
imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
 ComClass(CashAccount16.ClassId, CashAccount16.InterfaceId, CashAccount16.EventsId)> _
Public Class CashAccount16

    Public Const ClassId As String = "60CD81B5-DEE7-4FD0-8186-F3AF4D8B8D49"
    Public Const InterfaceId As String = "DF07B8F3-D109-46BF-BD70-20D44B1144FD"
    Public Const EventsId As String = "03BCE533-0D7A-4354-AE2D-D25CE5C3A5D1"

    Private idField As AccountIdentification4Choice

    Private tpField As CashAccountType2

    ''' <summary>
    ''' The currency is kept as free text, with no length or code check applied here.
    ''' </summary>
    Private ccyField As String

    Private nmField As String
    
    '''<remarks/>
    Public Property Id() As AccountIdentification4Choice
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Tp() As CashAccountType2
        Get
            Return Me.tpField
        End Get
        Set
            Me.tpField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Ccy() As String
        Get
            Return Me.ccyField
        End Get
        Set
            Me.ccyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Nm() As String
        Get
            Return Me.nmField
        End Get
        Set
            Me.nmField = value
        End Set
    End Property
End Class
