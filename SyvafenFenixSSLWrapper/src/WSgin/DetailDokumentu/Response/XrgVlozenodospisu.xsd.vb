' Maps one element of the detail-dokumentu response onto settable properties for XmlSerializer,
' each property only storing to or returning its private field. The two order-number elements have
' companion Specified flags that the serializer sets to True when it reads the element and checks
' before writing it, so code that builds this object must set each flag together with its value.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsGin.DetailDokumentu.Response

    ''' <summary>
    ''' AnonymousType gives the class no schema type name of its own, so its element name comes from
    ''' the parent member that refers to it; its child elements are matched in this namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.SerializableAttribute()> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response" & _
                "/v_1.0.0.0")> _
    Public Class XrgVlozenodospisu

        Private idspisuField As Idsubjektuintext

        ''' <summary>
        ''' Paired with PoradovecisloSpecified this allows three outcomes on writing: flag False
        ''' leaves Poradove-cislo out, flag True with Nothing writes it as xsi:nil, and flag True
        ''' with 3 writes the element with text 3.
        ''' </summary>
        Private poradovecisloField As System.Nullable(Of Short)

        Private poradovecisloFieldSpecified As Boolean

        ''' <summary>
        ''' Plain Short, so an unset value is 0; only its Specified flag tells a real 0 apart from
        ''' an absent element.
        ''' </summary>
        Private poradovecislouzivField As Short

        Private poradovecislouzivFieldSpecified As Boolean

        Private poznamkaField As String

        <System.Xml.Serialization.XmlElementAttribute("Id-spisu")> _
        Public Property Idspisu() As Idsubjektuintext
            Get
                Return Me.idspisuField
            End Get
            Set(value As Idsubjektuintext)
                Me.idspisuField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo", IsNullable:=True)> _
        Public Property Poradovecislo() As System.Nullable(Of Short)
            Get
                Return Me.poradovecisloField
            End Get
            Set(value As System.Nullable(Of Short))
                Me.poradovecisloField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PoradovecisloSpecified() As Boolean
            Get
                Return Me.poradovecisloFieldSpecified
            End Get
            Set(value As Boolean)
                Me.poradovecisloFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo-uziv")> _
        Public Property Poradovecislouziv() As Short
            Get
                Return Me.poradovecislouzivField
            End Get
            Set(value As Short)
                Me.poradovecislouzivField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PoradovecislouzivSpecified() As Boolean
            Get
                Return Me.poradovecislouzivFieldSpecified
            End Get
            Set(value As Boolean)
                Me.poradovecislouzivFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' No element name is given, so the element is called Poznamka after the property; Nothing
        ''' is written as xsi:nil rather than left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set(value As String)
                Me.poznamkaField = value
            End Set
        End Property

    End Class

End Namespace
