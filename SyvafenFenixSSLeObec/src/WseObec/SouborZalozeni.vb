' SouborZalozeni is an envelope that holds a ZalozeniSouboru payload, a tAutorizace block and an
' integer UdalostId. The payload in turn carries extra data and a tFile. The classes only store
' these references and enforce no required members, so an unassigned payload or authorization
' stays Nothing.
Imports System.Xml.Serialization

Namespace WseObec

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SouborZalozeni

        Private zalozeniSouboruField As SouborZalozeniZalozeniSouboru

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' Integer defaults to 0, so an instance whose id was never set carries 0 and cannot be
        ''' told apart from an explicit 0.
        ''' </summary>
        Private udalostIdField As Integer

        Friend Property ZalozeniSouboru() As SouborZalozeniZalozeniSouboru
            Get
                Return Me.zalozeniSouboruField
            End Get
            Set
                Me.zalozeniSouboruField = value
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
        ''' XmlAttribute maps UdalostId to an attribute of the envelope element instead of a child
        ''' element.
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SouborZalozeniZalozeniSouboru

        Private doplnujiciDataField As tDoplnujiciData

        ''' <summary>
        ''' This holds a whole tFile, unlike SouborZruseniZruseniSouboru, which holds only a
        ''' tFileId.
        ''' </summary>
        Private souborField As tFile

        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        Friend Property Soubor() As tFile
            Get
                Return Me.souborField
            End Get
            Set
                Me.souborField = value
            End Set
        End Property

    End Class

End Namespace
