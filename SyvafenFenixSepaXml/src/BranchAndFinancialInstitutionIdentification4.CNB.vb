' Groups a financial institution identification with optional branch data into one serializable
' node in the pain.001.001.03 namespace, exposed to COM like its sibling types. The two properties
' are independent and nothing is created on demand. Each getter returns the stored reference as
' is, so a caller filling in FinInstnId must assign an instance first.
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
 ComClass(BranchAndFinancialInstitutionIdentification4_CNB.ClassId, BranchAndFinancialInstitutionIdentification4_CNB.InterfaceId, BranchAndFinancialInstitutionIdentification4_CNB.EventsId)> _
Public Class BranchAndFinancialInstitutionIdentification4_CNB

    ''' <summary>
    ''' Identifiers read by the ComClass attribute; keep them unchanged so COM clients still find
    ''' the class.
    ''' </summary>
    Public Const ClassId As String = "259601BC-45CD-4923-AE43-CE1EBC067171"
    Public Const InterfaceId As String = "3C0929DF-6BB2-445D-8661-0A9FAC73C639"
    Public Const EventsId As String = "4BFB043B-CACC-496D-B912-25ACD96FE477"
    
    Private finInstnIdField As FinancialInstitutionIdentification7_CNB

    ''' <summary>
    ''' Stays Nothing unless assigned, and XmlSerializer omits a null member, so the branch element
    ''' appears only when this is set.
    ''' </summary>
    Private brnchIdField As BranchData2
    
    '''<remarks/>
    Public Property FinInstnId() As FinancialInstitutionIdentification7_CNB
        Get
            Return Me.finInstnIdField
        End Get
        Set
            Me.finInstnIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property BrnchId() As BranchData2
        Get
            Return Me.brnchIdField
        End Get
        Set
            Me.brnchIdField = value
        End Set
    End Property
End Class
