' Carries the control part of the same document overview request: a Priznak-generovani flag, a
' Radek-od to Radek-do row window, a Priznak-zachovani flag and an optional Rozsah-prehledu value,
' all serialized by XmlSerializer as plain elements in the prehled-dokumentu request namespace.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsSsl.PrehledDokumentu.Request

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0")>  _
Public Class XrgRizeniprehledu
    
    ''' <summary>
    ''' Neither Priznak-generovani nor Priznak-zachovani has a Specified flag, so their presence
    ''' depends only on their own values.
    ''' </summary>
    Private priznakgenerovaniField As XrgRizeniprehleduPriznakgenerovani
    
    ''' <summary>
    ''' Both row bounds are plain Integers with no Specified flag, so they are always written; e.g.
    ''' Radekod 1 and Radekdo 50 go out as text 1 and 50, and an unset bound goes out as 0.
    ''' </summary>
    Private radekodField As Integer
    
    Private radekdoField As Integer
    
    Private priznakzachovaniField As XrgRizeniprehleduPriznakzachovani
    
    ''' <summary>
    ''' Rozsah-prehledu is written only while RozsahprehleduSpecified is True; on reading the
    ''' serializer sets that flag when the element is present.
    ''' </summary>
    Private rozsahprehleduField As XrgRizeniprehleduRozsahprehledu
    
    Private rozsahprehleduFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute("Priznak-generovani")>  _
    Public Property Priznakgenerovani() As XrgRizeniprehleduPriznakgenerovani
        Get
            Return Me.priznakgenerovaniField
        End Get
        Set
            Me.priznakgenerovaniField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Radek-od")>  _
    Public Property Radekod() As Integer
        Get
            Return Me.radekodField
        End Get
        Set
            Me.radekodField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Radek-do")>  _
    Public Property Radekdo() As Integer
        Get
            Return Me.radekdoField
        End Get
        Set
            Me.radekdoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Priznak-zachovani")>  _
    Public Property Priznakzachovani() As XrgRizeniprehleduPriznakzachovani
        Get
            Return Me.priznakzachovaniField
        End Get
        Set
            Me.priznakzachovaniField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Rozsah-prehledu")>  _
    Public Property Rozsahprehledu() As XrgRizeniprehleduRozsahprehledu
        Get
            Return Me.rozsahprehleduField
        End Get
        Set
            Me.rozsahprehleduField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property RozsahprehleduSpecified() As Boolean
        Get
            Return Me.rozsahprehleduFieldSpecified
        End Get
        Set
            Me.rozsahprehleduFieldSpecified = value
        End Set
    End Property
End Class

End Namespace
