' These are the XML message classes for events on Vypraveni entries. Each top-level class has the
' same envelope shape as the Spis and Soubor messages: a payload, a tAutorizace block and an
' integer UdalostId attribute. VypraveniDoruceno and VypraveniVypraveno hold their payload in an
' Object-typed Item that is either a document block or a tObalka, and the element name written
' follows the runtime type of that object. VypraveniPredatVypravne carries two arrays, one of
' Vypraveni entries and one of tObalka items, while VypraveniUprava carries a single document
' block with a tVypraveni. Nothing checks which choice was made or how many items are present.
Imports System.Xml.Serialization

Namespace WseObec

    ''' <summary>
    ''' The payload is a choice between a document block and a tObalka, so it is typed no more
    ''' precisely than Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniDoruceno

        ''' <summary>
        ''' It is declared As Object because it holds one of two types, and callers must test the
        ''' runtime type before using it.
        ''' </summary>
        Private itemField As Object

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        ''' <summary>
        ''' The two XmlElement attributes form a choice. A
        ''' VypraveniDorucenoDokumentDoruceniVypraveni instance maps to element
        ''' DokumentDoruceniVypraveni and a tObalka maps to Obalka. On reading, the element name
        ''' decides which type is created. An object of any other type has no mapping and cannot be
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("DokumentDoruceniVypraveni", GetType(VypraveniDorucenoDokumentDoruceniVypraveni)),
         System.Xml.Serialization.XmlElementAttribute("Obalka", GetType(tObalka))>
        Friend Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property

        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property

        ''' <summary>
        ''' UdalostId is an attribute of the VypraveniDoruceno element, 0 if unset.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property UdalostId() As Integer
            Get
                Return Me.udalostIdField
            End Get
            Set
                Me.udalostIdField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This is the document branch of VypraveniDoruceno.Item: it identifies a document and adds
    ''' shared extra data and one Vypraveni child.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniDorucenoDokumentDoruceniVypraveni

        Private idDokumentField As tIdDokument

        Private doplnujiciDataField As tDoplnujiciData

        ''' <summary>
        ''' There is a single child here, whereas VypraveniVypravenoDokumentVypravenoVypraveni holds
        ''' an array of them.
        ''' </summary>
        Private vypraveniField As VypraveniDorucenoDokumentDoruceniVypraveniVypraveni

        Friend Property IdDokument() As tIdDokument
            Get
                Return Me.idDokumentField
            End Get
            Set
                Me.idDokumentField = value
            End Set
        End Property

        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        Friend Property Vypraveni() As VypraveniDorucenoDokumentDoruceniVypraveniVypraveni
            Get
                Return Me.vypraveniField
            End Get
            Set
                Me.vypraveniField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The members match VypraveniVypravenoDokumentVypravenoVypraveniVypraveni. They also match the
    ''' nested Vypraveni class in SouborVyjmoutZVypraveni, except that ZasilkaInfo here is the
    ''' shared tZasilkaInfo type rather than a class holding only a tFileId.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniDorucenoDokumentDoruceniVypraveniVypraveni

        Private identifikatorField As tIdentifikator

        Private zasilkaInfoField As tZasilkaInfo

        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property

        Friend Property ZasilkaInfo() As tZasilkaInfo
            Get
                Return Me.zasilkaInfoField
            End Get
            Set
                Me.zasilkaInfoField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This class holds two independent lists, Vypraveni entries and tObalka items, so one message
    ''' can cover several of each.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniPredatVypravne

        ''' <summary>
        ''' In this array field, Nothing and a zero-length array both mean no entries, and the class
        ''' keeps no count or link between this list and the Obalka list.
        ''' </summary>
        Private vypraveniField() As VypraveniPredatVypravneVypraveni

        Private obalkaField() As tObalka

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        ''' <summary>
        ''' XmlElement on an array writes each entry as its own Vypraveni element directly under the
        ''' parent, with no wrapping list element. Reading collects repeated Vypraveni elements back
        ''' into the array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Vypraveni")>
        Friend Property Vypraveni() As VypraveniPredatVypravneVypraveni()
            Get
                Return Me.vypraveniField
            End Get
            Set
                Me.vypraveniField = value
            End Set
        End Property

        ''' <summary>
        ''' The Obalka items use the same flat mapping. The two arrays are independent, and nothing
        ''' requires their lengths to match.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Obalka")>
        Friend Property Obalka() As tObalka()
            Get
                Return Me.obalkaField
            End Get
            Set
                Me.obalkaField = value
            End Set
        End Property

        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property

        ''' <summary>
        ''' UdalostId is an attribute of VypraveniPredatVypravne, with Integer default 0.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property UdalostId() As Integer
            Get
                Return Me.udalostIdField
            End Get
            Set
                Me.udalostIdField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Each entry carries only an identifier and has no ZasilkaInfo, unlike the other Vypraveni
    ''' entry classes in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniPredatVypravneVypraveni

        Private identifikatorField As tIdentifikator

        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This class wraps one VypraveniUpravaDokumentUpravaVypraveni block with authorization and an
    ''' event id.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniUprava

        ''' <summary>
        ''' This is a single block, not an array, so one VypraveniUprava message covers exactly one
        ''' document block.
        ''' </summary>
        Private dokumentUpravaVypraveniField As VypraveniUpravaDokumentUpravaVypraveni

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        Friend Property DokumentUpravaVypraveni() As VypraveniUpravaDokumentUpravaVypraveni
            Get
                Return Me.dokumentUpravaVypraveniField
            End Get
            Set
                Me.dokumentUpravaVypraveniField = value
            End Set
        End Property

        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property

        ''' <summary>
        ''' UdalostId is an XML attribute of VypraveniUprava.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property UdalostId() As Integer
            Get
                Return Me.udalostIdField
            End Get
            Set
                Me.udalostIdField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Unlike the other document blocks in this file, its Vypraveni member is the shared tVypraveni
    ''' type, not a nested class of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniUpravaDokumentUpravaVypraveni

        Private idDokumentField As tIdDokument

        Private doplnujiciDataField As tDoplnujiciData

        ''' <summary>
        ''' It is Nothing until assigned, and the class never creates a tVypraveni itself.
        ''' </summary>
        Private vypraveniField As tVypraveni

        Friend Property IdDokument() As tIdDokument
            Get
                Return Me.idDokumentField
            End Get
            Set
                Me.idDokumentField = value
            End Set
        End Property

        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        Friend Property Vypraveni() As tVypraveni
            Get
                Return Me.vypraveniField
            End Get
            Set
                Me.vypraveniField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' It is structured like VypraveniDoruceno, with its document branch typed
    ''' VypraveniVypravenoDokumentVypravenoVypraveni instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniVypraveno

        Private itemField As Object

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        ''' <summary>
        ''' This is the choice mapping: a VypraveniVypravenoDokumentVypravenoVypraveni object is
        ''' written as DokumentVypravenoVypraveni and a tObalka as Obalka. The element name read
        ''' back selects the type placed in Item.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("DokumentVypravenoVypraveni", GetType(VypraveniVypravenoDokumentVypravenoVypraveni)),
         System.Xml.Serialization.XmlElementAttribute("Obalka", GetType(tObalka))>
        Friend Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property

        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property

        ''' <summary>
        ''' UdalostId is an attribute of VypraveniVypraveno, 0 when unset.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property UdalostId() As Integer
            Get
                Return Me.udalostIdField
            End Get
            Set
                Me.udalostIdField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This is the only document block here whose Vypraveni member is an array, so one document can
    ''' list several Vypraveni entries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniVypravenoDokumentVypravenoVypraveni

        Private idDokumentField As tIdDokument

        Private doplnujiciDataField As tDoplnujiciData

        Private vypraveniField() As VypraveniVypravenoDokumentVypravenoVypraveniVypraveni

        Friend Property IdDokument() As tIdDokument
            Get
                Return Me.idDokumentField
            End Get
            Set
                Me.idDokumentField = value
            End Set
        End Property

        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Entries are written as flat repeated Vypraveni elements with no wrapper element, and
        ''' Nothing writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Vypraveni")>
        Friend Property Vypraveni() As VypraveniVypravenoDokumentVypravenoVypraveniVypraveni()
            Get
                Return Me.vypraveniField
            End Get
            Set
                Me.vypraveniField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This is the entry type for that array; each entry has its own identifier and tZasilkaInfo.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class VypraveniVypravenoDokumentVypravenoVypraveniVypraveni

        Private identifikatorField As tIdentifikator

        Private zasilkaInfoField As tZasilkaInfo

        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property

        Friend Property ZasilkaInfo() As tZasilkaInfo
            Get
                Return Me.zasilkaInfoField
            End Get
            Set
                Me.zasilkaInfoField = value
            End Set
        End Property

    End Class

End Namespace
