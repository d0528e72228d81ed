' Maps one XML element of an anonymous schema type to an object for XmlSerializer. Every value is
' carried as an XML attribute and kept in a private backing field behind a plain get/set property.
' For the value-type attributes pln_pocet, pln_hodnota and k_pln_eu, a companion Specified Boolean
' decides whether the serializer writes the attribute, and the serializer sets that flag to True
' when the attribute appears on input. Callers building output must therefore set both the value
' and its flag. The class is also exposed to COM through the ComClass attribute.
Imports System.Xml.Serialization
Imports System
Imports System.ComponentModel

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")>  _
<System.SerializableAttribute()>  _
<System.Diagnostics.DebuggerStepThroughAttribute()>  _
<System.ComponentModel.DesignerCategoryAttribute("code")>  _
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
<Microsoft.VisualBasic.ComClassAttribute(PisemnostDPHSHVVetaR.ClassId, PisemnostDPHSHVVetaR.InterfaceId, PisemnostDPHSHVVetaR.EventsId)> _
Public Class PisemnostDPHSHVVetaR

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "F8DFC341-A42D-402d-B678-DC8BA8EE6FB0"
    Public Const InterfaceId As String = "4F7475D9-2C3A-4aa5-9AFB-2639678CBF41"
    Public Const EventsId As String = "84AE996A-35A6-4561-B309-C669A2319D9E"
#End Region

    Private k_stornoField As String
    
    Private pln_pocetField As Integer
    
    ''' <summary>
    ''' Starts False, so a pln_pocet of 5 is left out of the XML until pln_pocetSpecified is set to
    ''' True.
    ''' </summary>
    Private pln_pocetFieldSpecified As Boolean
    
    Private c_vatField As String
    
    ''' <summary>
    ''' Unlike the three flagged values, c_rad and por_c_stran have no Specified flag, so they are
    ''' always written, and an unset one appears as 0.
    ''' </summary>
    Private c_radField As Integer
    
    Private pln_hodnotaField As Double
    
    Private pln_hodnotaFieldSpecified As Boolean
    
    Private k_statField As String
    
    Private k_pln_euField As Short
    
    Private k_pln_euFieldSpecified As Boolean
    
    Private por_c_stranField As Integer
    
    ''' <summary>
    ''' String attributes need no flag, because a Nothing value leaves the attribute out of the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property k_storno() As String
        Get
            Return Me.k_stornoField
        End Get
        Set
            Me.k_stornoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property pln_pocet() As Integer
        Get
            Return Me.pln_pocetField
        End Get
        Set
            Me.pln_pocetField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML, and the serializer pairs it with pln_pocet
    ''' by the Specified suffix on its name.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property pln_pocetSpecified() As Boolean
        Get
            Return Me.pln_pocetFieldSpecified
        End Get
        Set
            Me.pln_pocetFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property c_vat() As String
        Get
            Return Me.c_vatField
        End Get
        Set
            Me.c_vatField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property c_rad() As Integer
        Get
            Return Me.c_radField
        End Get
        Set
            Me.c_radField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The serializer writes a Double with invariant formatting, so 1234.5 becomes "1234.5"
    ''' whatever the current culture is.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property pln_hodnota() As Double
        Get
            Return Me.pln_hodnotaField
        End Get
        Set
            Me.pln_hodnotaField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property pln_hodnotaSpecified() As Boolean
        Get
            Return Me.pln_hodnotaFieldSpecified
        End Get
        Set
            Me.pln_hodnotaFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property k_stat() As String
        Get
            Return Me.k_statField
        End Get
        Set
            Me.k_statField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Short limits input to -32768 through 32767, and an attribute value outside that range makes
    ''' deserialization fail.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property k_pln_eu() As Short
        Get
            Return Me.k_pln_euField
        End Get
        Set
            Me.k_pln_euField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property k_pln_euSpecified() As Boolean
        Get
            Return Me.k_pln_euFieldSpecified
        End Get
        Set
            Me.k_pln_euFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property por_c_stran() As Integer
        Get
            Return Me.por_c_stranField
        End Get
        Set
            Me.por_c_stranField = value
        End Set
    End Property
End Class
