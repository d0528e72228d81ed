' Describes a referenced contract for XmlSerializer in the namespace set by XmlType. The
' properties become child elements in the order declared: identifiers, issue date, a validity end
' given either as a date or as an unbounded marker, then registry and file references. The id
' attribute is kept apart from the ID element. Every member is a plain property with no
' validation, so the caller must fill in the values the schema requires before serializing.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isdoc.cz/namespace/2013"),  _
  System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
  System.SerializableAttribute(),  _
  System.Diagnostics.DebuggerStepThroughAttribute(),  _
  System.ComponentModel.DesignerCategoryAttribute("code"),  _
Microsoft.VisualBasic.ComClassAttribute("E2586085-F5B1-458D-B66D-3F7D922BCD9E", "5C1260E6-9125-4B79-AFD2-2331C32E9600", "0DF3BCAD-A55E-4808-8F19-46B234AE60AD")> _
Public Class ContractReferenceType
    Public Const ClassId As String = "E2586085-F5B1-458D-B66D-3F7D922BCD9E"
    Public Const InterfaceId As String = "5C1260E6-9125-4B79-AFD2-2331C32E9600"
    Public Const EventsId As String = "0DF3BCAD-A55E-4808-8F19-46B234AE60AD"


    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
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
    ''' Written as xs:date, so any time part is dropped. There is no IssueDateSpecified partner, so
    ''' the element is always emitted, and an unset Date comes out as 0001-01-01.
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
    ''' Holds either a Date or a LastValidDateUnboundedType, matching the two element names listed,
    ''' which are chosen by the value's runtime type. ComVisible(False) keeps it off the COM interface,
    ''' so COM clients cannot set it.
    ''' </summary>
    <XmlElement("LastValidDate", GetType(Date), DataType:="date"),  _
     XmlElement("LastValidDateUnbounded", GetType(LastValidDateUnboundedType)),  _
     System.Runtime.InteropServices.ComVisibleAttribute(False)>  _
     Public Property Item() As Object
        Get
            Return Me.itemField
        End Get
        Set(ByVal value As Object)
            Me.itemField = value
        End Set
    End Property

    Public Property ISDS_ID() As String
        Get
            Return Me.iSDS_IDField
        End Get
        Set(ByVal value As String)
            Me.iSDS_IDField = value
        End Set
    End Property

    Public Property FileReference() As String
        Get
            Return Me.fileReferenceField
        End Get
        Set(ByVal value As String)
            Me.fileReferenceField = value
        End Set
    End Property

    Public Property ReferenceNumber() As String
        Get
            Return Me.referenceNumberField
        End Get
        Set(ByVal value As String)
            Me.referenceNumberField = value
        End Set
    End Property

    ''' <summary>
    ''' Serializes as the attribute named id on the contract element, separate from the ID child
    ''' element. It uses its own backing field idField1.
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

    ''' <summary>
    ''' Backs the ID element, while idField1 backs the id attribute. Swapping them would move values
    ''' between element and attribute.
    ''' </summary>
    Private idField As String

    Private uUIDField As String

    Private issueDateField As Date

    ''' <summary>
    ''' Must hold Nothing, a Date or a LastValidDateUnboundedType. A value of any other type makes
    ''' XmlSerializer fail because it has no element name to use, and Nothing writes neither
    ''' element.
    ''' </summary>
    Private itemField As Object

    Private iSDS_IDField As String

    Private fileReferenceField As String

    Private referenceNumberField As String

    Private idField1 As String

End Class
