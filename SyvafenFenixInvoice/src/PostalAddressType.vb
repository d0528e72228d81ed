' Holds a postal address as four strings plus a nested CountryType. Each value becomes its own
' child element, and the country becomes a nested element with its own code and name. Keeping
' building number and postal zone as strings preserves values such as a letter suffix or a leading
' zero. No field is required, and the setters store values unchanged.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(PostalAddressType.ClassId, PostalAddressType.InterfaceId, PostalAddressType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class PostalAddressType

    ''' <summary>
    ''' These identifiers fix the COM registration of the class, its interface and its events, so
    ''' they must stay unchanged for existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "0243EAB8-5622-487f-9F14-E3FD9DFF2306"
    Public Const InterfaceId As String = "F4E69881-D649-4214-9657-0AB14D803B39"
    Public Const EventsId As String = "7D65EE01-BCE8-42f8-8A48-C1475E5DE51E"

    Private streetNameField As String

    ''' <summary>
    ''' A string rather than a number, so values like a number with a letter or a slash are
    ''' accepted.
    ''' </summary>
    Private buildingNumberField As String

    Private cityNameField As String

    Private postalZoneField As String

    ''' <summary>
    ''' Shared by reference with whoever assigned it, so later changes to that CountryType show up
    ''' here. It stays Nothing until set, and then no Country element is written.
    ''' </summary>
    Private countryField As CountryType

    ''' <remarks/>
    Public Property StreetName() As String
        Get
            Return Me.streetNameField
        End Get
        Set(ByVal value As String)
            Me.streetNameField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property BuildingNumber() As String
        Get
            Return Me.buildingNumberField
        End Get
        Set(ByVal value As String)
            Me.buildingNumberField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property CityName() As String
        Get
            Return Me.cityNameField
        End Get
        Set(ByVal value As String)
            Me.cityNameField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property PostalZone() As String
        Get
            Return Me.postalZoneField
        End Get
        Set(ByVal value As String)
            Me.postalZoneField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property Country() As CountryType
        Get
            Return Me.countryField
        End Get
        Set(ByVal value As CountryType)
            Me.countryField = value
        End Set
    End Property

End Class
