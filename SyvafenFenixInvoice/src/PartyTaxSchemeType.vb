' Pairs a company tax identifier with the tax scheme it belongs to, both as plain strings
' serialized as child elements. Neither value is validated or linked to the other by this class.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(PartyTaxSchemeType.ClassId, PartyTaxSchemeType.InterfaceId, PartyTaxSchemeType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class PartyTaxSchemeType

    ''' <summary>
    ''' These identifiers fix the COM registration of the class, its interface and its events, so
    ''' they must stay unchanged for existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "9092639A-877B-4178-A6F2-52B4800349B9"
    Public Const InterfaceId As String = "9D3B8743-5F02-401e-88BF-4DEB691B2A89"
    Public Const EventsId As String = "626D3605-1E11-4eaf-9098-CE647369D7BF"

    ''' <summary>
    ''' Stored as a string, so any prefix letters and leading zeros survive serialization unchanged.
    ''' </summary>
    Private companyIDField As String

    Private taxSchemeField As String

    ''' <remarks/>
    Public Property CompanyID() As String
        Get
            Return Me.companyIDField
        End Get
        Set(ByVal value As String)
            Me.companyIDField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property TaxScheme() As String
        Get
            Return Me.taxSchemeField
        End Get
        Set(ByVal value As String)
            Me.taxSchemeField = value
        End Set
    End Property

End Class
