' Holds a generic financial identification made of an Id, a scheme name choice and an issuer
' string. It is serialized in the pain.001.001.03 namespace and exposed to COM through ComClass.
' Unlike its _CNB counterpart, Id has no default and starts as Nothing, so a new instance writes
' no Id element until one is assigned. All three properties store and return their values
' unchanged.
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
 ComClass(GenericFinancialIdentification1.ClassId, GenericFinancialIdentification1.InterfaceId, GenericFinancialIdentification1.EventsId)> _
Public Class GenericFinancialIdentification1

    Public Const ClassId As String = "C99A16F5-BC24-4F2B-BEDF-CA62DD2A0540"
    Public Const InterfaceId As String = "81DCB7F5-CB59-4F30-808B-1C1EC2D652E2"
    Public Const EventsId As String = "2B058DDE-6C65-4F79-A526-70967CF94D5B"
    
    Private idField As String

    Private schmeNmField As FinancialIdentificationSchemeName1Choice

    ''' <summary>
    ''' The issuer is kept as free text with no format check, and it is omitted from the XML while
    ''' Nothing.
    ''' </summary>
    Private issrField As String
    
    '''<remarks/>
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SchmeNm() As FinancialIdentificationSchemeName1Choice
        Get
            Return Me.schmeNmField
        End Get
        Set
            Me.schmeNmField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Issr() As String
        Get
            Return Me.issrField
        End Get
        Set
            Me.issrField = value
        End Set
    End Property
End Class
