' Holds the filter criteria of a document overview query as an element for XmlSerializer, each
' property storing to or returning its private field without checks. What reaches the XML follows
' four rules: reference members marked IsNullable are sent as xsi:nil when Nothing, reference
' members without it are dropped when Nothing, value members paired with a Specified flag appear
' only while that flag is True, and the two Datum-podani dates have no flag and are always
' written. Idsubjektuintext and Typznackahledani at the end are this namespace's own copies of the
' shared datove-typy types, used by the identifier and mark filters.
Option Strict On

Imports System.ComponentModel

Namespace WsSsl.PrehledDokumentu.Request

''' <summary>
''' Anonymous type: the element name comes from whatever member refers to this class, and child
''' elements are matched in the prehled-dokumentu request namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0")>  _
Public Class XrgPrehleddokumentu
    
    ''' <summary>
    ''' The three -akt ids, like most Idsubjektuintext filters here, are IsNullable, so leaving one
    ''' Nothing still sends its element marked xsi:nil instead of leaving it out.
    ''' </summary>
    Private idosobyaktField As Idsubjektuintext
    
    Private idfunkceaktField As Idsubjektuintext
    
    Private iduzluaktField As Idsubjektuintext
    
    ''' <summary>
    ''' Datum-podani-od and Datum-podani-do are plain Date with no Specified flag, so both are
    ''' always sent; an unset one goes out as Date's default value.
    ''' </summary>
    Private datumpodaniodField As Date
    
    Private datumpodanidoField As Date
    
    ''' <summary>
    ''' Has no Specified flag, unlike Priznak-cj and Stav-dokumentu.
    ''' </summary>
    Private priznakspisuField As XrgPrehleddokumentuPriznakspisu
    
    ''' <summary>
    ''' Priznak-cj and Stav-dokumentu are optional: each is written only while its Specified field
    ''' is True, whatever value the field holds.
    ''' </summary>
    Private priznakcjField As XrgPrehleddokumentuPriznakcj
    
    Private priznakcjFieldSpecified As Boolean
    
    Private idagendyField As String
    
    Private idodesilateleField As Idsubjektuintext
    
    Private stavdokumentuField As XrgPrehleddokumentuStavdokumentu
    
    Private stavdokumentuFieldSpecified As Boolean
    
    Private idtypudokumentuField As String
    
    ''' <summary>
    ''' Each Datum-zmeny bound is Nullable with its own Specified flag, so one end of the range can
    ''' be sent without the other; e.g. setting only Datumzmenyod with its flag True sends
    ''' Datum-zmeny-od alone.
    ''' </summary>
    Private datumzmenyodField As System.Nullable(Of Date)
    
    Private datumzmenyodFieldSpecified As Boolean
    
    Private datumzmenydoField As System.Nullable(Of Date)
    
    Private datumzmenydoFieldSpecified As Boolean
    
    Private idspisovehoplanuField As String
    
    ''' <summary>
    ''' Id-spisoveho-znaku is the only string filter here without IsNullable, so Nothing drops the
    ''' element instead of sending xsi:nil.
    ''' </summary>
    Private idspisovehoznakuField As String
    
    Private idspisuField As Idsubjektuintext
    
    Private denikField As String
    
    ''' <summary>
    ''' The year fits a Short, whose range ends at 32767; like the other Nullable filters it is sent
    ''' only while RokSpecified is True.
    ''' </summary>
    Private rokField As System.Nullable(Of Short)
    
    Private rokFieldSpecified As Boolean
    
    ''' <summary>
    ''' Carries the searched mark text plus its zjHledani attribute; Nothing is sent as xsi:nil.
    ''' </summary>
    Private znackaField As Typznackahledani
    
    Private vecField As String
    
    Private poradovecislocjField As String
    
    Private idfunkceresiteleField As Idsubjektuintext
    
    Private idfunkceschvalovateleField As Idsubjektuintext
    
    ''' <summary>
    ''' The epx change range follows the same Nullable plus Specified pattern as Datum-zmeny, each
    ''' bound independent of the other.
    ''' </summary>
    Private datumzmenyepxodField As System.Nullable(Of Date)
    
    Private datumzmenyepxodFieldSpecified As Boolean
    
    Private datumzmenyepxdoField As System.Nullable(Of Date)
    
    Private datumzmenyepxdoFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute("Id-osoby-akt", IsNullable:=true)>  _
    Public Property Idosobyakt() As Idsubjektuintext
        Get
            Return Me.idosobyaktField
        End Get
        Set
            Me.idosobyaktField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-funkce-akt", IsNullable:=true)>  _
    Public Property Idfunkceakt() As Idsubjektuintext
        Get
            Return Me.idfunkceaktField
        End Get
        Set
            Me.idfunkceaktField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-uzlu-akt", IsNullable:=true)>  _
    Public Property Iduzluakt() As Idsubjektuintext
        Get
            Return Me.iduzluaktField
        End Get
        Set
            Me.iduzluaktField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataType date writes only the date part of the value, dropping its time of day; reading an
    ''' xsd:date value gives that date at midnight.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Datum-podani-od", DataType:="date")>  _
    Public Property Datumpodaniod() As Date
        Get
            Return Me.datumpodaniodField
        End Get
        Set
            Me.datumpodaniodField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Datum-podani-do", DataType:="date")>  _
    Public Property Datumpodanido() As Date
        Get
            Return Me.datumpodanidoField
        End Get
        Set
            Me.datumpodanidoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Priznak-spisu")>  _
    Public Property Priznakspisu() As XrgPrehleddokumentuPriznakspisu
        Get
            Return Me.priznakspisuField
        End Get
        Set
            Me.priznakspisuField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Priznak-cj")>  _
    Public Property Priznakcj() As XrgPrehleddokumentuPriznakcj
        Get
            Return Me.priznakcjField
        End Get
        Set
            Me.priznakcjField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore hides the flag from the XML; XmlSerializer finds it by the Specified suffix, sets
    ''' it True when it reads Priznak-cj and checks it before writing, so callers must set it
    ''' alongside Priznakcj.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property PriznakcjSpecified() As Boolean
        Get
            Return Me.priznakcjFieldSpecified
        End Get
        Set
            Me.priznakcjFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-agendy", IsNullable:=true)>  _
    Public Property Idagendy() As String
        Get
            Return Me.idagendyField
        End Get
        Set
            Me.idagendyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-odesilatele", IsNullable:=true)>  _
    Public Property Idodesilatele() As Idsubjektuintext
        Get
            Return Me.idodesilateleField
        End Get
        Set
            Me.idodesilateleField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Stav-dokumentu")>  _
    Public Property Stavdokumentu() As XrgPrehleddokumentuStavdokumentu
        Get
            Return Me.stavdokumentuField
        End Get
        Set
            Me.stavdokumentuField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Stav-dokumentu is dropped while this is False even if Stavdokumentu holds a value.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property StavdokumentuSpecified() As Boolean
        Get
            Return Me.stavdokumentuFieldSpecified
        End Get
        Set
            Me.stavdokumentuFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-typu-dokumentu", IsNullable:=true)>  _
    Public Property Idtypudokumentu() As String
        Get
            Return Me.idtypudokumentuField
        End Get
        Set
            Me.idtypudokumentuField = value
        End Set
    End Property
    
    ''' <summary>
    ''' No DataType is given, so unlike Datum-podani these bounds are written as full dateTime
    ''' values including the time.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny-od", IsNullable:=true)>  _
    Public Property Datumzmenyod() As System.Nullable(Of Date)
        Get
            Return Me.datumzmenyodField
        End Get
        Set
            Me.datumzmenyodField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Must be set True together with Datumzmenyod, or the bound is not sent even though a value is
    ''' stored.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DatumzmenyodSpecified() As Boolean
        Get
            Return Me.datumzmenyodFieldSpecified
        End Get
        Set
            Me.datumzmenyodFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny-do", IsNullable:=true)>  _
    Public Property Datumzmenydo() As System.Nullable(Of Date)
        Get
            Return Me.datumzmenydoField
        End Get
        Set
            Me.datumzmenydoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DatumzmenydoSpecified() As Boolean
        Get
            Return Me.datumzmenydoFieldSpecified
        End Get
        Set
            Me.datumzmenydoFieldSpecified = value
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
    
    <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-znaku")>  _
    Public Property Idspisovehoznaku() As String
        Get
            Return Me.idspisovehoznakuField
        End Get
        Set
            Me.idspisovehoznakuField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-spisu", IsNullable:=true)>  _
    Public Property Idspisu() As Idsubjektuintext
        Get
            Return Me.idspisuField
        End Get
        Set
            Me.idspisuField = value
        End Set
    End Property
    
    ''' <summary>
    ''' With no element name given, Denik, Rok, Znacka and Vec are written under their property
    ''' names.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Denik() As String
        Get
            Return Me.denikField
        End Get
        Set
            Me.denikField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Rok() As System.Nullable(Of Short)
        Get
            Return Me.rokField
        End Get
        Set
            Me.rokField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property RokSpecified() As Boolean
        Get
            Return Me.rokFieldSpecified
        End Get
        Set
            Me.rokFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Znacka() As Typznackahledani
        Get
            Return Me.znackaField
        End Get
        Set
            Me.znackaField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Vec() As String
        Get
            Return Me.vecField
        End Get
        Set
            Me.vecField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Kept as a String because xsd:integer has no upper bound, e.g. 12345678901234567890 exceeds
    ''' Long's maximum of 9223372036854775807 but still fits here; with no IsNullable, Nothing omits
    ''' the element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo-cj", DataType:="integer")>  _
    Public Property Poradovecislocj() As String
        Get
            Return Me.poradovecislocjField
        End Get
        Set
            Me.poradovecislocjField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Id-funkce-resitele and Id-funkce-schvalovatele are IsNullable, so Nothing is still sent as
    ''' an xsi:nil element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-funkce-resitele", IsNullable:=true)>  _
    Public Property Idfunkceresitele() As Idsubjektuintext
        Get
            Return Me.idfunkceresiteleField
        End Get
        Set
            Me.idfunkceresiteleField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-funkce-schvalovatele", IsNullable:=true)>  _
    Public Property Idfunkceschvalovatele() As Idsubjektuintext
        Get
            Return Me.idfunkceschvalovateleField
        End Get
        Set
            Me.idfunkceschvalovateleField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny-epx-od", IsNullable:=true)>  _
    Public Property Datumzmenyepxod() As System.Nullable(Of Date)
        Get
            Return Me.datumzmenyepxodField
        End Get
        Set
            Me.datumzmenyepxodField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DatumzmenyepxodSpecified() As Boolean
        Get
            Return Me.datumzmenyepxodFieldSpecified
        End Get
        Set
            Me.datumzmenyepxodFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny-epx-do", IsNullable:=true)>  _
    Public Property Datumzmenyepxdo() As System.Nullable(Of Date)
        Get
            Return Me.datumzmenyepxdoField
        End Get
        Set
            Me.datumzmenyepxdoField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DatumzmenyepxdoSpecified() As Boolean
        Get
            Return Me.datumzmenyepxdoFieldSpecified
        End Get
        Set
            Me.datumzmenyepxdoFieldSpecified = value
        End Set
    End Property
End Class

''' <summary>
''' This namespace's copy of Id-subjektu-int-ext; values held in other namespaces' copies must be
''' copied field by field into it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0.0.0")>  _
Public Class Idsubjektuintext
    
    Private externiField As Boolean = False
    
    Private valueField As String
    
    ''' <summary>
    ''' externi is omitted while it equals False and appears only as externi="true".
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(),
        System.ComponentModel.DefaultValueAttribute(False)>  _
    Public Property externi() As Boolean
        Get
            Return Me.externiField
        End Get
        Set
            Me.externiField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The id string becomes the element's text content.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

''' <summary>
''' Typ-znacka-hledani pairs the searched mark as element text with a zjHledani flag attribute, e.g.
''' Value ABC with zjHledani True gives text ABC carrying zjHledani="true".
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="Typ-znacka-hledani", [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0.0.0")>  _
Public Class Typznackahledani
    
    Private zjHledaniField As Boolean = False
    
    Private valueField As String
    
    ''' <summary>
    ''' Omitted while False, matching the field initializer, so reading an element without the
    ''' attribute leaves zjHledani False.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(),
        System.ComponentModel.DefaultValueAttribute(False)>  _
    Public Property zjHledani() As Boolean
        Get
            Return Me.zjHledaniField
        End Get
        Set
            Me.zjHledaniField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

End Namespace
