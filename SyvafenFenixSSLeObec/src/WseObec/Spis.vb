' These are the XML message classes for operations on a Spis, all mapped into one namespace as
' anonymous inline types. Each top-level class (SpisOtevreni, SpisPostoupeni, SpisUprava,
' SpisUzavreni, SpisVraceni, SpisVyrizeni, SpisZalozeni, SpisZmenaZpracovatele, SpisZruseni) pairs
' a payload with a tAutorizace block and an integer UdalostId written as an attribute. Payloads
' take three forms. The first is a tIdSpisu, in some classes with a class-specific DoplnujiciData
' child. The second is a tProfilSpisu or tProfilSpisuUprava profile. The third, in
' SpisZmenaZpracovatele, is a nested SpisPredani plus a tPrebirajici. The classes share no state
' and compute nothing; a caller picks the class matching the operation, assigns its members and
' passes the object on.
Imports System.Xml.Serialization

Namespace WseObec

    ''' <summary>
    ''' This class identifies the target Spis by tIdSpisu and adds a SpisOtevreniDoplnujiciData
    ''' child that holds a single Duvod string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisOtevreni

        ''' <summary>
        ''' The tIdSpisu selects the Spis. SpisUzavreni, SpisVraceni, SpisVyrizeni and SpisZruseni
        ''' use this same member name and type.
        ''' </summary>
        Private spisIdField As tIdSpisu

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' It is typed with this file's own SpisOtevreniDoplnujiciData, not the shared
        ''' tDoplnujiciData used in SpisZmenaZpracovateleSpisPredani, so its content is fixed to a
        ''' Duvod string.
        ''' </summary>
        Private doplnujiciDataField As SpisOtevreniDoplnujiciData

        ''' <summary>
        ''' The Integer field starts at 0, so an instance sent without assigning UdalostId carries
        ''' 0.
        ''' </summary>
        Private udalostIdField As Integer

        Friend Property SpisId() As tIdSpisu
            Get
                Return Me.spisIdField
            End Get
            Set
                Me.spisIdField = value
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

        Friend Property DoplnujiciData() As SpisOtevreniDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlAttribute places UdalostId on the SpisOtevreni element itself rather than as a child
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

    ''' <summary>
    ''' This is the inline type for the extra data of SpisOtevreni. SpisZruseniDoplnujiciData has
    ''' the identical single-string shape but is a separate class, so an instance of one cannot be
    ''' assigned where the other is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisOtevreniDoplnujiciData

        ''' <summary>
        ''' As a string reference it stays Nothing until set, and an empty string and Nothing are
        ''' different values here.
        ''' </summary>
        Private duvodField As String

        Friend Property Duvod() As String
            Get
                Return Me.duvodField
            End Get
            Set
                Me.duvodField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This class carries a full tProfilSpisu instead of a tIdSpisu. It has the same member layout
    ''' as SpisZalozeni, so the two differ only in their own type identity.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisPostoupeni

        ''' <summary>
        ''' The whole profile object is held; the class has no separate tIdSpisu member of its own.
        ''' </summary>
        Private profilSpisuField As tProfilSpisu

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' The default is 0 when unset, as for every UdalostId in this file.
        ''' </summary>
        Private udalostIdField As Integer

        Friend Property ProfilSpisu() As tProfilSpisu
            Get
                Return Me.profilSpisuField
            End Get
            Set
                Me.profilSpisuField = value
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
    ''' The layout is like SpisPostoupeni, but it holds tProfilSpisuUprava in place of tProfilSpisu.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisUprava

        Private profilSpisuUpravaField As tProfilSpisuUprava

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        Friend Property ProfilSpisuUprava() As tProfilSpisuUprava
            Get
                Return Me.profilSpisuUpravaField
            End Get
            Set
                Me.profilSpisuUpravaField = value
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
        ''' This is an attribute on the SpisUprava element, and as an Integer it always has a value,
        ''' 0 if never assigned.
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
    ''' The layout is the same as SpisOtevreni, but the extra data is SpisUzavreniDoplnujiciData,
    ''' which holds a Date instead of a string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisUzavreni

        Private spisIdField As tIdSpisu

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' It is Nothing until assigned; when present it carries only the DatumCasUzavreni value.
        ''' </summary>
        Private doplnujiciDataField As SpisUzavreniDoplnujiciData

        Private udalostIdField As Integer

        Friend Property SpisId() As tIdSpisu
            Get
                Return Me.spisIdField
            End Get
            Set
                Me.spisIdField = value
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

        Friend Property DoplnujiciData() As SpisUzavreniDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        ''' <summary>
        ''' UdalostId is mapped as an XML attribute on SpisUzavreni.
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
    ''' This is the extra data for SpisUzavreni, with a single Date member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisUzavreniDoplnujiciData

        ''' <summary>
        ''' Date is a value type, so an unset field holds Date.MinValue rather than Nothing; code
        ''' reading it cannot detect absence with a Nothing check.
        ''' </summary>
        Private datumCasUzavreniField As Date

        Friend Property DatumCasUzavreni() As Date
            Get
                Return Me.datumCasUzavreniField
            End Get
            Set
                Me.datumCasUzavreniField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' This class holds only a tIdSpisu next to authorization and event id. Unlike SpisOtevreni,
    ''' SpisUzavreni, SpisVyrizeni and SpisZruseni, it has no extra-data child.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisVraceni

        Private spisIdField As tIdSpisu

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        Friend Property SpisId() As tIdSpisu
            Get
                Return Me.spisIdField
            End Get
            Set
                Me.spisIdField = value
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
        ''' UdalostId is an XML attribute that reads back 0 when never set.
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
    ''' The layout is the same as SpisUzavreni, with SpisVyrizeniDoplnujiciData as the extra data,
    ''' which combines a string and a Date.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisVyrizeni

        Private spisIdField As tIdSpisu

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' One child object holds both ZpusobVyrizeni and DatumCasVyrizeni.
        ''' </summary>
        Private doplnujiciDataField As SpisVyrizeniDoplnujiciData

        Private udalostIdField As Integer

        Friend Property SpisId() As tIdSpisu
            Get
                Return Me.spisIdField
            End Get
            Set
                Me.spisIdField = value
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

        Friend Property DoplnujiciData() As SpisVyrizeniDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        ''' <summary>
        ''' UdalostId is an attribute of the SpisVyrizeni element.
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
    ''' This is the only extra-data class in this file with two members; the string can be Nothing
    ''' while the Date always holds some value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisVyrizeniDoplnujiciData

        Private zpusobVyrizeniField As String

        ''' <summary>
        ''' It defaults to Date.MinValue if not assigned, so that value means either the setter was
        ''' never called or it was given that minimum.
        ''' </summary>
        Private datumCasVyrizeniField As Date

        Friend Property ZpusobVyrizeni() As String
            Get
                Return Me.zpusobVyrizeniField
            End Get
            Set
                Me.zpusobVyrizeniField = value
            End Set
        End Property

        Friend Property DatumCasVyrizeni() As Date
            Get
                Return Me.datumCasVyrizeniField
            End Get
            Set
                Me.datumCasVyrizeniField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Member for member it is the same as SpisPostoupeni: a tProfilSpisu, a tAutorizace and an
    ''' integer UdalostId attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisZalozeni

        ''' <summary>
        ''' A profile object is held here rather than an identifier, exactly as in SpisPostoupeni.
        ''' </summary>
        Private profilSpisuField As tProfilSpisu

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        Friend Property ProfilSpisu() As tProfilSpisu
            Get
                Return Me.profilSpisuField
            End Get
            Set
                Me.profilSpisuField = value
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
        ''' UdalostId is an XML attribute on SpisZalozeni, 0 when unset.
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
    ''' The payload is split in two: a nested SpisPredani block with the tIdSpisu and shared extra
    ''' data, and a separate tPrebirajici member, alongside authorization and UdalostId.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisZmenaZpracovatele

        Private spisPredaniField As SpisZmenaZpracovateleSpisPredani

        ''' <summary>
        ''' It sits beside SpisPredani rather than inside it, so the two are assigned independently
        ''' of each other.
        ''' </summary>
        Private prebirajiciField As tPrebirajici

        Private autorizaceField As tAutorizace

        Private udalostIdField As Integer

        Friend Property SpisPredani() As SpisZmenaZpracovateleSpisPredani
            Get
                Return Me.spisPredaniField
            End Get
            Set
                Me.spisPredaniField = value
            End Set
        End Property

        Friend Property Prebirajici() As tPrebirajici
            Get
                Return Me.prebirajiciField
            End Get
            Set
                Me.prebirajiciField = value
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
        ''' UdalostId is an attribute of the SpisZmenaZpracovatele element, with Integer default 0.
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
    ''' The member here is named IdSpis, whereas every other Spis class in this file names its
    ''' tIdSpisu member SpisId.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisZmenaZpracovateleSpisPredani

        Private idSpisField As tIdSpisu

        ''' <summary>
        ''' It uses the shared tDoplnujiciData type, the same one the Soubor payload classes use,
        ''' rather than a Spis-specific extra-data class.
        ''' </summary>
        Private doplnujiciDataField As tDoplnujiciData

        Friend Property IdSpis() As tIdSpisu
            Get
                Return Me.idSpisField
            End Get
            Set
                Me.idSpisField = value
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

    End Class

    ''' <summary>
    ''' The layout is the same as SpisOtevreni, with SpisZruseniDoplnujiciData carrying a Duvod
    ''' string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisZruseni

        ''' <summary>
        ''' As in the other id-based classes, the Spis is selected only by this tIdSpisu.
        ''' </summary>
        Private spisIdField As tIdSpisu

        Private autorizaceField As tAutorizace

        Private doplnujiciDataField As SpisZruseniDoplnujiciData

        Private udalostIdField As Integer

        Friend Property SpisId() As tIdSpisu
            Get
                Return Me.spisIdField
            End Get
            Set
                Me.spisIdField = value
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

        Friend Property DoplnujiciData() As SpisZruseniDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property

        ''' <summary>
        ''' UdalostId is an attribute of the SpisZruseni element.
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
    ''' The shape is identical to SpisOtevreniDoplnujiciData, yet it is a distinct type, and each
    ''' parent accepts only its own class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Friend Class SpisZruseniDoplnujiciData

        Private duvodField As String

        Friend Property Duvod() As String
            Get
                Return Me.duvodField
            End Get
            Set
                Me.duvodField = value
            End Set
        End Property

    End Class

End Namespace
