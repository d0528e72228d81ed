' Provides the fuller financial institution identification for the pain.001.001.03 model. It
' carries a BIC, a clearing system membership, a name, a postal address and a generic
' identification. It nests ClearingSystemMemberIdentification2 and
' GenericFinancialIdentification1, so a complete institution record is built by assigning those
' child objects and then setting their fields. Every property is a plain pass-through to its
' private field with no validation or default, and members left Nothing are omitted when
' XmlSerializer writes the object. The _CNB counterpart keeps only BIC and Othr.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
 ComClass(FinancialInstitutionIdentification7.ClassId, FinancialInstitutionIdentification7.InterfaceId, FinancialInstitutionIdentification7.EventsId)> _
Public Class FinancialInstitutionIdentification7

    Public Const ClassId As String = "D0A6852C-A857-4980-B7F4-9F3015161AE0"
    Public Const InterfaceId As String = "AF71C5E7-10DB-4BFF-9E74-C0EC3123165F"
    Public Const EventsId As String = "441B88B3-B55C-4970-87BE-9D30886CDAF8"
    
    Private bICField As String

    ''' <summary>
    ''' Holds the clearing system membership, itself a pair of a system choice and a member
    ''' identifier.
    ''' </summary>
    Private clrSysMmbIdField As ClearingSystemMemberIdentification2

    Private nmField As String

    Private pstlAdrField As PostalAddress6

    ''' <summary>
    ''' Uses the general GenericFinancialIdentification1 type, whose Id starts as Nothing. The _CNB
    ''' variant's Othr defaults its Id instead.
    ''' </summary>
    Private othrField As GenericFinancialIdentification1
    
    '''<remarks/>
    Public Property BIC() As String
        Get
            Return Me.bICField
        End Get
        Set
            Me.bICField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ClrSysMmbId() As ClearingSystemMemberIdentification2
        Get
            Return Me.clrSysMmbIdField
        End Get
        Set
            Me.clrSysMmbIdField = value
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
    
    '''<remarks/>
    Public Property PstlAdr() As PostalAddress6
        Get
            Return Me.pstlAdrField
        End Get
        Set
            Me.pstlAdrField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Othr() As GenericFinancialIdentification1
        Get
            Return Me.othrField
        End Get
        Set
            Me.othrField = value
        End Set
    End Property
End Class
