' Describes a delivery note reference for XmlSerializer: ID, IssueDate and UUID elements plus an
' id attribute. The issue date is optional and is written only while IssueDateSpecified is True.
' When reading, XmlSerializer sets that flag to True only if the element was present.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("6253C9B1-A72A-46AE-9B8B-95CDB29004A2", "D280EEAB-B012-41B2-A08D-F3394C57076E", "2A23F7E3-4D5C-4EDB-87F2-7FE3BEDEC8C3")>  _
Public Class DeliveryNoteReferenceType
    Public Const ClassId As String = "6253C9B1-A72A-46AE-9B8B-95CDB29004A2"
    Public Const InterfaceId As String = "D280EEAB-B012-41B2-A08D-F3394C57076E"
    Public Const EventsId As String = "2A23F7E3-4D5C-4EDB-87F2-7FE3BEDEC8C3"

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
    ''' Hidden from XML itself. XmlSerializer reads it by the IssueDateSpecified naming convention,
    ''' so setting IssueDate alone does not emit the element.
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
    ''' The attribute id lives in idField1, independent of the ID element stored in idField.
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

    ''' <summary>
    ''' Defaults to False, so a new instance omits IssueDate until this flag is set.
    ''' </summary>
    Private issueDateFieldSpecified As Boolean

    Private uUIDField As String

    Private idField1 As String
End Class
