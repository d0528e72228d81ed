' Maps the response to a PrehledTypuDokumentu request for XmlSerializer. The root Xrg holds an
' array of XrgPrehledtypudokumentu entries, each read from one repeated Prehled-typu-dokumentu
' element, plus an optional ixsExt attribute. Each entry is a flat set of string elements, most of
' them nullable.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace WsGin.PrehledTypuDokumentu.Response
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/ciselnik/prehled-typu-dokumentu/response/v_1.0.0.0"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/gin/ciselnik/prehled-typu-dokumentu/response/v_1.0.0.0", IsNullable:=false)>  _
    Public Class Xrg
        
        Private prehledtypudokumentuField() As XrgPrehledtypudokumentu
        
        Private ixsExtField As String
        
        ''' <summary>
        ''' XmlElement on an array makes each item a repeated sibling Prehled-typu-dokumentu element
        ''' with no wrapper element. When no such element arrives, expect Nothing rather than an
        ''' empty array, and check for it before iterating or indexing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Prehled-typu-dokumentu")>  _
        Public Property Prehledtypudokumentu() As XrgPrehledtypudokumentu()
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
    ''' One entry of the list; it has no root of its own and is read only as a child of Xrg.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/ciselnik/prehled-typu-dokumentu/response/v_1.0.0.0")>  _
    Public Class XrgPrehledtypudokumentu
        
        Private idtypudokumentuField As String
        
        Private nazevtypudokumentuField As String
        
        Private popistypudokumentuField As String
        
        Private idspisovehoplanuField As String
        
        Private idspisovehoznakuField As String
        
        Private idextaltField As String
        
        ''' <summary>
        ''' Id-typu-dokumentu is the only member of this class without IsNullable, so a Nothing
        ''' value is omitted from the output instead of being written as xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-typu-dokumentu")>  _
        Public Property Idtypudokumentu() As String
            Get
                Return Me.idtypudokumentuField
            End Get
            Set
                Me.idtypudokumentuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The remaining members are nullable strings. An xsi:nil element reads back as Nothing,
        ''' the same as an absent one, so the two cases cannot be told apart after reading.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Nazev-typu-dokumentu", IsNullable:=true)>  _
        Public Property Nazevtypudokumentu() As String
            Get
                Return Me.nazevtypudokumentuField
            End Get
            Set
                Me.nazevtypudokumentuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Popis-typu-dokumentu", IsNullable:=true)>  _
        Public Property Popistypudokumentu() As String
            Get
                Return Me.popistypudokumentuField
            End Get
            Set
                Me.popistypudokumentuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-planu", IsNullable:=true)>  _
        Public Property Idspisovehoplanu() As String
            Get
                Return Me.idspisovehoplanuField
            End Get
            Set
                Me.idspisovehoplanuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-znaku", IsNullable:=true)>  _
        Public Property Idspisovehoznaku() As String
            Get
                Return Me.idspisovehoznakuField
            End Get
            Set
                Me.idspisovehoznakuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Has the same element name as Id-ext-alt in the request namespace but lives in the
        ''' response namespace, so the two are distinct XML names.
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
