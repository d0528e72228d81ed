' Pairs a company identifier with the tax scheme it is registered under, both plain strings.
' PartyType keeps an array of these, so one party can list several registrations, each appended
' through PartyTaxSchemeFieldAdd.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(PartyTaxSchemeType.ClassId, PartyTaxSchemeType.InterfaceId, PartyTaxSchemeType.EventsId)> Partial Public Class PartyTaxSchemeType

    ''' <summary>
    ''' These are the COM class, interface and events identifiers read by the ComClass attribute on
    ''' this class.
    ''' </summary>
    Public Const ClassId As String = "C54B6584-E8EB-414D-93A3-5FD2A5A0503C"
    Public Const InterfaceId As String = "5D6FE628-F18E-406E-A77F-89C6B71A1336"
    Public Const EventsId As String = "AA9BA399-D98C-4B02-A4D3-0E179B959097"

    Private companyIDField As String

    Private taxSchemeField As String

    '''<remarks/>
    Public Property CompanyID() As String
        Get
            Return Me.companyIDField
        End Get
        Set(ByVal value As String)
            Me.companyIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property TaxScheme() As String
        Get
            Return Me.taxSchemeField
        End Get
        Set(ByVal value As String)
            Me.taxSchemeField = value
        End Set
    End Property
End Class
