' The shape mirrors SouborZalozeni: a SouborZruseni envelope pairs a ZruseniSouboru payload with a
' tAutorizace block and an integer UdalostId attribute. The difference lies in the payload, which
' names its file by tFileId next to the extra data instead of carrying a tFile. Nothing here
' validates members, and an unset payload or authorization stays Nothing.
Imports System.Xml.Serialization

Namespace WseObec

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SouborZruseni

        Private zruseniSouboruField As SouborZruseniZruseniSouboru

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' This is a value type with default 0, so leaving it unassigned still yields a number,
        ''' never Nothing.
        ''' </summary>
        Private udalostIdField As Integer

        Friend Property ZruseniSouboru() As SouborZruseniZruseniSouboru
            Get
                Return Me.zruseniSouboruField
            End Get
            Set
                Me.zruseniSouboruField = value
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
        ''' It is declared as an XML attribute, so it sits on the SouborZruseni element itself
        ''' rather than in a child element.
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
    Friend Class SouborZruseniZruseniSouboru

        Private doplnujiciDataField As tDoplnujiciData

        ''' <summary>
        ''' tFileId is also what the ZasilkaInfo class in SouborVyjmoutZVypraveni holds, so both
        ''' payload shapes share the same file reference type.
        ''' </summary>
        Private souborField As tFileId

        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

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
