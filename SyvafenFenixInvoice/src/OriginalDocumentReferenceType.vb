' Identifies one original document by ID, UUID and an optional issue date; instances are the array
' items of OriginalDocumentReferencesType. Each property simply stores or returns its field, and
' no value is checked.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
  ComClass(OriginalDocumentReferenceType.ClassId, OriginalDocumentReferenceType.InterfaceId, OriginalDocumentReferenceType.EventsId)>  _
Public Class OriginalDocumentReferenceType

    ''' <summary>
    ''' COM identity for the ComClass attribute; these GUIDs differ from those of the other
    ''' reference types.
    ''' </summary>
    Public Const ClassId As String = "5E0BFAB0-222A-4d0d-9BF9-91778999D2FD"
    Public Const InterfaceId As String = "8BEC0976-A295-4e79-AFA6-D842CFA133EE"
    Public Const EventsId As String = "6DB07C52-8AE5-4cc6-8084-9AABCB74EA82"

    Private idField As String

    Private issueDateField As Date

    Private issueDateFieldSpecified As Boolean

    Private uUIDField As String

    Public Property [ID]() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a date-only value. The element appears only while IssueDateSpecified is true,
    ''' so a caller who sets IssueDate must set that flag as well.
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

End Class
