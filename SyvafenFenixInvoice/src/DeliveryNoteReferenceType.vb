' Holds a reference to a delivery note as a plain data object for XML serialization and COM
' access: an ID, a UUID and an optional issue date. Each property only reads or writes its backing
' field, with no checks. IssueDate reaches the XML only when IssueDateSpecified is true, so
' callers must set both.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
  ComClass(DeliveryNoteReferenceType.ClassId, DeliveryNoteReferenceType.InterfaceId, DeliveryNoteReferenceType.EventsId)>  _
Public Class DeliveryNoteReferenceType

    ''' <summary>
    ''' Fixed GUIDs that the ComClass attribute uses for the COM class, interface and events;
    ''' changing them breaks COM clients registered against the old values.
    ''' </summary>
    Public Const ClassId As String = "B3A8AB5C-8514-4eeb-9998-5201D576606D"
    Public Const InterfaceId As String = "8B2A6259-8928-44cb-BCF5-25FC0F520D37"
    Public Const EventsId As String = "6124ADA7-E278-45d3-B3B2-5EA87F0C5939"

    Private idField As String

    Private issueDateField As Date

    Private issueDateFieldSpecified As Boolean

    Private uUIDField As String

    '<comentário>
    'Identifikace dodacího listu.
    '<usePattern>AI</usePattern>
    '<maxLength>20</maxLength>>
    '</comentario>
    Public Property [ID]() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    '<comentário>
    'Datum dodacího listu.
    '</comentário>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property IssueDate() As Date
        Get
            Return Me.issueDateField
        End Get
        Set(ByVal value As Date)
            ' The property is serialized with the date-only XML type, so any time of day stored
            ' here is dropped when written.
            Me.issueDateField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer pairs this flag with IssueDate. False, the default, omits the element even
    ''' when a date is set, and reading XML that contains the element sets it to true.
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

    '<comentário>
    'Identifikace dodního listu.
    '<usePattern>ID</usePattern>
    '<maxLength>36</maxLength>
    '</comentário>
    Public Property UUID() As String
        Get
            Return Me.uUIDField
        End Get
        Set(ByVal value As String)
            Me.uUIDField = value
        End Set
    End Property

End Class
