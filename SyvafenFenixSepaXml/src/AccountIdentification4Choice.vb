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
 ComClass(AccountIdentification4Choice.ClassId, AccountIdentification4Choice.InterfaceId, AccountIdentification4Choice.EventsId)> _
Public Class AccountIdentification4Choice

    ''' <summary>
    ''' These three constants are the class, interface and events identifiers that the ComClass
    ''' attribute reads, so changing any of them changes the COM identity that existing COM clients
    ''' bind to.
    ''' </summary>
    Public Const ClassId As String = "FDA48A6C-1158-481A-87C3-53F0FCFA6131"
    Public Const InterfaceId As String = "4F7A5E33-9D98-45C1-988E-20EDD260CB0D"
    Public Const EventsId As String = "624A3A18-C45A-4523-9796-DE84B01C7A2D"
    
    ''' <summary>
    ''' The IBAN is stored and returned exactly as given, with no format, length or checksum check
    ''' on set or get.
    ''' </summary>
    Private iBANField As String
    
    '''<remarks/>
    Public Property IBAN() As String
        Get
            Return Me.iBANField
        End Get
        Set
            Me.iBANField = value
        End Set
    End Property
End Class
