' Maps the root element of a PrehledTypuDokumentu request onto objects for XmlSerializer. Xrg is
' the root and carries one Prehled-typu-dokumentu child plus an optional ixsExt attribute. The
' child, XrgPrehledtypudokumentu, holds the two request values. Fill in the child and assign it to
' the root before serializing.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace WsGin.PrehledTypuDokumentu.Request
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/ciselnik/prehled-typu-dokumentu/request/v_1.0.0.0"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/gin/ciselnik/prehled-typu-dokumentu/request/v_1.0.0.0", IsNullable:=false)>  _
    Public Class Xrg
        
        Private prehledtypudokumentuField As XrgPrehledtypudokumentu
        
        Private ixsExtField As String
        
        <System.Xml.Serialization.XmlElementAttribute("Prehled-typu-dokumentu")>  _
        Public Property Prehledtypudokumentu() As XrgPrehledtypudokumentu
            Get
                Return Me.prehledtypudokumentuField
            End Get
            Set
                Me.prehledtypudokumentuField = value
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
    End Class
    
    ''' <summary>
    ''' A nested type with no root of its own; it is serialized only as the Prehled-typu-dokumentu
    ''' element inside Xrg.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/ciselnik/prehled-typu-dokumentu/request/v_1.0.0.0")>  _
    Public Class XrgPrehledtypudokumentu
        
        Private kdatuField As Global.System.Nullable(Of Date)
        
        Private kdatuFieldSpecified As Boolean
        
        Private idextaltField As String
        
        ''' <summary>
        ''' DataType date writes only the calendar part, so any time of day is dropped on the way
        ''' out and comes back as midnight on read. With KdatuSpecified False the element is
        ''' omitted; with it True and no value, the element is written as xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("K-datu", DataType:="date", IsNullable:=true)>  _
        Public Property Kdatu() As Global.System.Nullable(Of Date)
            Get
                Return Me.kdatuField
            End Get
            Set
                Me.kdatuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Starts False, so K-datu is left out of a new request unless the caller raises this flag
        ''' as well as setting Kdatu.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property KdatuSpecified() As Boolean
            Get
                Return Me.kdatuFieldSpecified
            End Get
            Set
                Me.kdatuFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' A nullable string, so Nothing goes out as an xsi:nil Id-ext-alt element rather than
        ''' being omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-ext-alt", IsNullable:=true)>  _
        Public Property Idextalt() As String
            Get
                Return Me.idextaltField
            End Get
            Set
                Me.idextaltField = value
            End Set
        End Property
    End Class
    
End Namespace
