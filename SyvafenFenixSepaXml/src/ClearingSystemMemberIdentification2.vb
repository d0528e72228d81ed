' Identifies a member of a clearing system by pairing a clearing system identification choice with
' a member identifier string. It is serialized in the pain.001.001.03 namespace and exposed to COM
' through ComClass. Both properties store and return what they are given, with no validation, so a
' member left unset stays Nothing and is dropped from the serialized output.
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
 ComClass(ClearingSystemMemberIdentification2.ClassId, ClearingSystemMemberIdentification2.InterfaceId, ClearingSystemMemberIdentification2.EventsId)> _
Public Class ClearingSystemMemberIdentification2

    Public Const ClassId As String = "973D9CFE-9A7B-47AF-9DB5-7E6E5AAAB622"
    Public Const InterfaceId As String = "343D060B-478D-4142-B3E6-B9ACAAF8D39B"
    Public Const EventsId As String = "C5D95B2C-C6A2-4E7A-81B9-F54BF6ED9513"
    
    Private clrSysIdField As ClearingSystemIdentification2Choice

    ''' <summary>
    ''' The member identifier is plain text; its format is not checked here.
    ''' </summary>
    Private mmbIdField As String
    
    '''<remarks/>
    Public Property ClrSysId() As ClearingSystemIdentification2Choice
        Get
            Return Me.clrSysIdField
        End Get
        Set
            Me.clrSysIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property MmbId() As String
        Get
            Return Me.mmbIdField
        End Get
        Set
            Me.mmbIdField = value
        End Set
    End Property
End Class
