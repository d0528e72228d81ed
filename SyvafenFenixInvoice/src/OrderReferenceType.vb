' Holds a reference to an order as a plain data object for XML serialization and COM access:
' internal and external order numbers, a UUID and an optional issue date. The properties only pass
' values to their backing fields. XmlSerializer does not write string properties left as Nothing,
' and it writes IssueDate only when IssueDateSpecified is true.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
  ComClass(OrderReferenceType.ClassId, OrderReferenceType.InterfaceId, OrderReferenceType.EventsId)>  _
Public Class OrderReferenceType

    ''' <summary>
    ''' GUIDs bound to the ComClass attribute; they must stay unique to this class and stay fixed
    ''' for COM clients that are already registered.
    ''' </summary>
    Public Const ClassId As String = "93080BAD-CAB7-4183-95C4-18E2B9D6B26E"
    Public Const InterfaceId As String = "33C774DB-C40A-456f-8960-9A3E31B43BEE"
    Public Const EventsId As String = "6FD3EF74-CD5D-41af-BF15-7C8DE4136210"

    Private salesOrderIDField As String

    Private externalOrderIDField As String

    Private issueDateField As Date

    Private issueDateFieldSpecified As Boolean

    Private uUIDField As String

    '<comentár>
    'Interní číslo objednávky.
    '</comentar>
    Public Property SalesOrderID() As String
        Get
            Return Me.salesOrderIDField
        End Get
        Set(ByVal value As String)
            Me.salesOrderIDField = value
        End Set
    End Property

    '<komentár>
    'Externí číslo objednávky.
    '</komentár>
    Public Property ExternalOrderID() As String
        Get
            Return Me.externalOrderIDField
        End Get
        Set(ByVal value As String)
            Me.externalOrderIDField = value
        End Set
    End Property

    '<comentár>
    'Datum objednávky.
    '</comentár>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property IssueDate() As Date
        Get
            Return Me.issueDateField
        End Get
        Set(ByVal value As Date)
            ' The date-only XML type drops the time part of the value when it is written.
            Me.issueDateField = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so a new instance omits IssueDate; deserializing a document that contains
    ''' the element sets it to True.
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

    '<comentár>
    'Identifikace objednávky.
    '<usePattern>ID</usePattern>
    '<maxLength>36</maxLength>
    '</comentár>
    Public Property UUID() As String
        Get
            Return Me.uUIDField
        End Get
        Set(ByVal value As String)
            Me.uUIDField = value
        End Set
    End Property

End Class
