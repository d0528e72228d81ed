' Holds a generic financial identification reduced to a single Id string, serialized in the
' pain.001.001.03 namespace and exposed to COM via ComClass.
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
 ComClass(GenericFinancialIdentification1_CNB.ClassId, GenericFinancialIdentification1_CNB.InterfaceId, GenericFinancialIdentification1_CNB.EventsId)> _
Public Class GenericFinancialIdentification1_CNB

    Public Const ClassId As String = ""
    Public Const InterfaceId As String = ""
    Public Const EventsId As String = ""
    
    ''' <summary>
    ''' Defaults to NOTPROVIDED, so a new instance serializes with a value even when Id is never
    ''' assigned. Setting Nothing clears it, and XmlSerializer then omits the element.
    ''' </summary>
    Private idField As String = "NOTPROVIDED"

    '''<remarks/>
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
End Class
