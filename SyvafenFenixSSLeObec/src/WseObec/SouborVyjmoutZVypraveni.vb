' Three nested classes describe one XML element tree in the namespace set on each type. The outer
' class holds a document identifier, extra data and one Vypraveni child. That child holds an
' identifier and one ZasilkaInfo child, and ZasilkaInfo holds only a tFileId. Data runs one way,
' from the outer object down through the Vypraveni and ZasilkaInfo properties. No member computes,
' checks or defaults anything, so any part that was never assigned stays Nothing.
Imports System.Xml.Serialization

Namespace WseObec

    ''' <summary>
    ''' AnonymousType:=True maps the class to an unnamed type declared inline inside its parent
    ''' element, so the class name never appears as an XML type name. DebuggerStepThrough makes the
    ''' debugger pass over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveni

        Private idDokumentField As tIdDokument

        Private doplnujiciDataField As tDoplnujiciData

        ''' <summary>
        ''' This is a single object rather than an array, so each instance carries at most one
        ''' Vypraveni entry.
        ''' </summary>
        Private vypraveniField As SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveniVypraveni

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

        Friend Property Vypraveni() As SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveniVypraveni
            Get
                Return Me.vypraveniField
            End Get
            Set
                Me.vypraveniField = value
            End Set
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveniVypraveni

        Private identifikatorField As tIdentifikator

        Private zasilkaInfoField As SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveniVypraveniZasilkaInfo

        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property

        Friend Property ZasilkaInfo() As SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveniVypraveniZasilkaInfo
            Get
                Return Me.zasilkaInfoField
            End Get
            Set
                Me.zasilkaInfoField = value
            End Set
        End Property

    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveniVypraveniZasilkaInfo

        ''' <summary>
        ''' The tFileId type is the same one SouborZruseniZruseniSouboru holds, while
        ''' SouborZalozeniZalozeniSouboru carries a tFile instead.
        ''' </summary>
        Private souborField As tFileId

        Friend Property Soubor() As tFileId
            Get
                Return Me.souborField
            End Get
            Set
                Me.souborField = value
            End Set
        End Property

    End Class

End Namespace
