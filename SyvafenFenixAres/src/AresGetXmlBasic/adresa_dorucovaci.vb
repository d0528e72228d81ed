' Holds a small record for XmlSerializer: UC and PB are stored as given and become child elements,
' while zdroj becomes an attribute on the record's element and is written only when zdrojSpecified
' is True. The class uses the same XML namespace as adresa_ARES and is exposed to COM under its
' own GUIDs.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Xml
Imports System.Xml.Serialization

Namespace AresGetXmlBasic

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"), _
     Microsoft.VisualBasic.ComClass(adresa_dorucovaci.ClassId, adresa_dorucovaci.InterfaceId, adresa_dorucovaci.EventsId)> _
    Public Class adresa_dorucovaci

        ''' <summary>
        ''' COM identities for this class; changing any of them leaves clients registered against
        ''' the old values unable to find it.
        ''' </summary>
        Public Const ClassId As String = "A88EA48C-7C70-4F5A-9418-3C8B2BA474EF"
        Public Const InterfaceId As String = "AD1946D6-FF50-47C8-88BD-DC08761191A4"
        Public Const EventsId As String = "82A72CC2-B421-4258-BA97-E6F58592AEB8"

        Private ucField As String

        Private pbField As String

        Private zdrojField As zdroj_type

        Private zdrojFieldSpecified As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property UC() As String
            Get
                Return Me.ucField
            End Get
            Set
                Me.ucField = value
            End Set
        End Property

        Public Property PB() As String
            Get
                Return Me.pbField
            End Get
            Set
                Me.pbField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property

        ''' <summary>
        ''' On read the serializer sets this to True only when the zdroj attribute is present; on
        ''' write, leaving it False drops zdroj even if a value was assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property
    End Class
End Namespace
