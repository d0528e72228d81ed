' Holds a postal address as street, building number, city and postal zone strings plus a
' CountryType reference, each kept exactly as assigned. Every part is free text, so building
' numbers and postal zones keep any letters, spaces or leading zeros, and no format is enforced.
' The country is a separate object that must be created and assigned before its code or name can
' be reached through the address.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(PostalAddressType.ClassId, PostalAddressType.InterfaceId, PostalAddressType.EventsId)> Partial Public Class PostalAddressType

    ''' <summary>
    ''' These are the COM class, interface and events identifiers for the ComClass attribute; each
    ''' class keeps its own set.
    ''' </summary>
    Public Const ClassId As String = "9AA72260-4E85-456A-9499-B82E24728A06"
    Public Const InterfaceId As String = "254F6458-284D-4430-B2CD-74FAC0747EB4"
    Public Const EventsId As String = "686EB58B-6157-44B4-85AB-F6A51F65FE0C"

    Private streetNameField As String

    Private buildingNumberField As String

    Private cityNameField As String

    Private postalZoneField As String

    ''' <summary>
    ''' Starts as Nothing. Reading Country.Name before a CountryType is assigned throws
    ''' NullReferenceException, and an unassigned country is left out of the serialized address.
    ''' </summary>
    Private countryField As CountryType

    '''<remarks/>
    Public Property StreetName() As String
        Get
            Return Me.streetNameField
        End Get
        Set(ByVal value As String)
            Me.streetNameField = value
        End Set
    End Property

    '''<remarks/>
    Public Property BuildingNumber() As String
        Get
            Return Me.buildingNumberField
        End Get
        Set(ByVal value As String)
            Me.buildingNumberField = value
        End Set
    End Property

    '''<remarks/>
    Public Property CityName() As String
        Get
            Return Me.cityNameField
        End Get
        Set(ByVal value As String)
            Me.cityNameField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PostalZone() As String
        Get
            Return Me.postalZoneField
        End Get
        Set(ByVal value As String)
            Me.postalZoneField = value
        End Set
    End Property

    '''<remarks/>
    Public Property Country() As CountryType
        Get
            Return Me.countryField
        End Get
        Set(ByVal value As CountryType)
            Me.countryField = value
        End Set
    End Property
End Class
