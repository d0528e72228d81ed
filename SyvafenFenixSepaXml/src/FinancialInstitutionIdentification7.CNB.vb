' Identifies a financial institution by a BIC, by a GenericFinancialIdentification1_CNB entry, or
' by both. It is a reduced counterpart of FinancialInstitutionIdentification7 that keeps only
' these two members. Values are stored and returned unchanged, and nothing here enforces that
' either one is set.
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
 ComClass(FinancialInstitutionIdentification7_CNB.ClassId, FinancialInstitutionIdentification7_CNB.InterfaceId, FinancialInstitutionIdentification7_CNB.EventsId)> _
Public Class FinancialInstitutionIdentification7_CNB

    Public Const ClassId As String = "B08B4A66-EAC9-4027-9E16-BCE572069A56"
    Public Const InterfaceId As String = "01CA3BA9-6368-4B54-B2F3-6AB7F621285E"
    Public Const EventsId As String = "29C3AEA8-9507-4ADB-BC34-B86552DA519B"
    
    Private bICField As String

    ''' <summary>
    ''' A new GenericFinancialIdentification1_CNB already holds NOTPROVIDED as its Id, so assigning
    ''' a fresh instance here produces an Othr element carrying that value with no further setup.
    ''' </summary>
    Private othrField As GenericFinancialIdentification1_CNB
    
    '''<remarks/>
    Public Property BIC() As String
        Get
            Return Me.bICField
        End Get
        Set
            Me.bICField = value
        End Set
    End Property
    
    Public Property Othr() As GenericFinancialIdentification1_CNB
        Get
            Return Me.othrField
        End Get
        Set
            Me.othrField = value
        End Set
    End Property
End Class
