' Maps the root element of a WsInfo request for XmlSerializer. Xrg carries three optional
' attributes, ixsExt, ixsFun and endSession, and one Ws-info child whose XrgWsinfo holds a single
' Typ-pozadavku value. Both value-type members are gated by Specified flags, so a freshly built
' request writes neither until those flags are set.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace WsGin.WsInfo.Request
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ws-info/request/v_1.0.0.0"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ws-info/request/v_1.0.0.0", IsNullable:=false)>  _
    Public Class Xrg
        
        Private wsinfoField As XrgWsinfo
        
        Private ixsExtField As String
        
        Private ixsFunField As String
        
        Private endSessionField As Boolean
        
        Private endSessionFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute("Ws-info")>  _
        Public Property Wsinfo() As XrgWsinfo
            Get
                Return Me.wsinfoField
            End Get
            Set
                Me.wsinfoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ixsExt() As String
            Get
                Return Me.ixsExtField
            End Get
            Set
                Me.ixsExtField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ixsFun is a plain string attribute; a Nothing value omits it.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ixsFun() As String
            Get
                Return Me.ixsFunField
            End Get
            Set
                Me.ixsFunField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Boolean attribute written only when endSessionSpecified is True. An unset endSession
        ''' and an explicit False look the same in the object, and only the flag decides whether the
        ''' attribute appears.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property endSession() As Boolean
            Get
                Return Me.endSessionField
            End Get
            Set
                Me.endSessionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by the serializer on read when the endSession attribute is present. Check it
        ''' before reading endSession, whose default is False.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endSessionSpecified() As Boolean
            Get
                Return Me.endSessionFieldSpecified
            End Get
            Set
                Me.endSessionFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A nested type serialized only as the Ws-info child of Xrg.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ws-info/request/v_1.0.0.0")>  _
    Public Class XrgWsinfo
        
        Private typpozadavkuField As XrgWsinfoTyppozadavku
        
        Private typpozadavkuFieldSpecified As Boolean
        
        ''' <summary>
        ''' Typ-pozadavku is written only when TyppozadavkuSpecified is True, so set both. On read,
        ''' the flag tells whether the element was sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Typ-pozadavku")>  _
        Public Property Typpozadavku() As XrgWsinfoTyppozadavku
            Get
                Return Me.typpozadavkuField
            End Get
            Set
                Me.typpozadavkuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TyppozadavkuSpecified() As Boolean
            Get
                Return Me.typpozadavkuFieldSpecified
            End Get
            Set
                Me.typpozadavkuFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
