' Describes one earlier document that this invoice refers to. It has ID, IssueDate and UUID
' elements plus an id attribute, and the issue date is optional through IssueDateSpecified.
' OriginalDocumentReferencesType collects these into an array.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("D7FDE853-38C3-4588-AC06-42E43C34B59F", "567860C6-4BDE-474A-8176-74D28B16FCCA", "D759DF65-5B25-4E0E-91F4-B7BC3733144B")>  _
Public Class OriginalDocumentReferenceType
    Public Const ClassId As String = "D7FDE853-38C3-4588-AC06-42E43C34B59F"
    Public Const InterfaceId As String = "567860C6-4BDE-474A-8176-74D28B16FCCA"
    Public Const EventsId As String = "D759DF65-5B25-4E0E-91F4-B7BC3733144B"

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    ''' <summary>
    ''' Written as xs:date, so the time part of the value is dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property IssueDate() As Date
        Get
            Return Me.issueDateField
        End Get
        Set(ByVal value As Date)
            Me.issueDateField = value
        End Set
    End Property

    ''' <summary>
    ''' Not serialized itself. XmlSerializer uses it to decide whether IssueDate is written and sets
    ''' it when IssueDate is read, so set it to True together with a date.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IssueDateSpecified() As Boolean
        Get
            Return Me.issueDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.issueDateFieldSpecified = value
        End Set
    End Property

    Public Property UUID() As String
        Get
            Return Me.uUIDField
        End Get
        Set(ByVal value As String)
            Me.uUIDField = value
        End Set
    End Property

    ''' <summary>
    ''' Serializes as the id attribute, stored in idField1 and separate from the ID element in
    ''' idField.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute("id")> _
    Public Property idAttribute() As String
        Get
            Return Me.idField1
        End Get
        Set(ByVal value As String)
            Me.idField1 = value
        End Set
    End Property

    Private idField As String

    Private issueDateField As Date

    Private issueDateFieldSpecified As Boolean

    Private uUIDField As String

    Private idField1 As String
End Class
