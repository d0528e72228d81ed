' Identifies a customer only by an ID and the scheme that ID belongs to, with no party record. The
' XmlType attribute puts the type in the invoice namespace, so both values serialize there as
' child elements. The setters store values exactly as given.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(AnonymousCustomerPartyType.ClassId, AnonymousCustomerPartyType.InterfaceId, AnonymousCustomerPartyType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://isdoc.cz/namespace/invoice")> _
Public Class AnonymousCustomerPartyType

    ''' <summary>
    ''' These identifiers fix the COM registration of the class, its interface and its events, so
    ''' they must stay unchanged for existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "6A392610-C99F-4b5e-93D7-034FEEA55B4B"
    Public Const InterfaceId As String = "733B5E56-CF31-4f5a-9E25-A4F811554922"
    Public Const EventsId As String = "AB1FF3FD-9CB0-40a7-8EAC-692274C085A3"

    Private idField As String

    ''' <summary>
    ''' Marked with the anyURI data type for serialization. The setter does no checking of its own,
    ''' so any string assigned is kept as it is.
    ''' </summary>
    Private iDSchemeField As String

    ''' <remarks/>
    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    ''' <remarks/>
    <XmlElement(DataType:="anyURI")> _
    Public Property IDScheme() As String
        Get
            Return Me.iDSchemeField
        End Get
        Set(ByVal value As String)
            Me.iDSchemeField = value
        End Set
    End Property

End Class
