Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' XML shape of one insolvency-register event, read from the root element "udalost" in the note
''' namespace. Its child elements are unqualified, so they appear in the XML without a namespace
''' prefix. UlozSeDoDb writes the event to ire_udalost and hands each nested part to its own save
''' method.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cca.cz/isir/poznamka"), _
 System.Xml.Serialization.XmlRootAttribute("udalost", [Namespace]:="http://www.cca.cz/isir/poznamka", IsNullable:=False)> _
Public Class udalostComplexType

    Private idOsobyPuvodceField As String
    ''' <summary>
    ''' Each value-type member has a matching ...Specified flag. XmlSerializer sets the flag only
    ''' when the element is present in the XML. Otherwise the value stays at its default
    ''' (Date.MinValue or 0) and the flag stays False, which UlozSeDoDb turns into NULL. When
    ''' writing XML, an element whose flag is False is left out.
    ''' </summary>
    Private datumUdalostZrusenaField As Date
    ''' <summary>
    ''' datumUdalostZrusenaFieldSpecified and every other ...FieldSpecified field start as False. A
    ''' freshly constructed object therefore has no value member marked present until XmlSerializer
    ''' or the caller sets a flag.
    ''' </summary>
    Private datumUdalostZrusenaFieldSpecified As Boolean
    ''' <summary>
    ''' Nested parts of the event. Each stays Nothing unless its element appears in the XML.
    ''' UlozSeDoDb saves only the non-Nothing ones, and only after the event row itself has been
    ''' inserted.
    ''' </summary>
    Private vecField As vecComplexType
    Private osobaField As osobaComplexType
    Private cis_udalostField As cis_udalostComplexType
    Private poznamkaXSDField As poznamkaXSDComplexType
    Private obecnyTextField As String
    Private datumPravniMociField As Date
    Private datumPravniMociFieldSpecified As Boolean
    Private priznakAnVedlejsiUdalostField As String
    Private priznakAnVedlejsiDokumentField As String
    ''' <summary>
    ''' bcVecHlavni, druhVecHlavni and rocnikHlavni, like the VsNs and ICm groups below, are
    ''' separate members. Every UInteger one has its own flag, so any subset can be present, and
    ''' each missing one becomes NULL on its own.
    ''' </summary>
    Private bcVecHlavniField As UInteger
    Private bcVecHlavniFieldSpecified As Boolean
    Private druhVecHlavniField As String
    Private rocnikHlavniField As UInteger
    Private rocnikHlavniFieldSpecified As Boolean
    Private datumSpojeniField As Date
    Private datumSpojeniFieldSpecified As Boolean
    Private datumOddeleniField As Date
    Private datumOddeleniFieldSpecified As Boolean
    Private druhOddilPrihlField As String
    Private cisloOddiluPrihlField As UInteger
    Private cisloOddiluPrihlFieldSpecified As Boolean
    Private osobaVeritelField As String
    Private priznakPlatnyVeritelField As String
    Private priznakMylnyZapisVeritelPohledField As String
    Private datumUstanoveniSpravceField As Date
    Private datumUstanoveniSpravceFieldSpecified As Boolean
    Private datumZverejneniOpraveneUdalostiField As Date
    Private datumZverejneniOpraveneUdalostiFieldSpecified As Boolean
    Private datumVyskrtnutiField As Date
    Private datumVyskrtnutiFieldSpecified As Boolean
    Private bcVecVsNsField As UInteger
    Private bcVecVsNsFieldSpecified As Boolean
    Private druhVecVsNsField As String
    Private rocnikVsNsField As UInteger
    Private rocnikVsNsFieldSpecified As Boolean
    Private senatVsNsField As UInteger
    Private senatVsNsFieldSpecified As Boolean
    Private bcVecICmField As UInteger
    Private bcVecICmFieldSpecified As Boolean
    Private druhVecICmField As String
    Private rocnikICmField As UInteger
    Private rocnikICmFieldSpecified As Boolean
    Private senatICmField As UInteger
    Private senatICmFieldSpecified As Boolean
    ''' <summary>
    ''' Has no Specified flag. When the attribute is absent from the root element, this stays
    ''' Nothing.
    ''' </summary>
    Private verzeXsdField As String

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create the object before filling
    ''' it. This one leaves every field at its default: Nothing, 0, Date.MinValue or False.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property idOsobyPuvodce() As String
        Get
            Return Me.idOsobyPuvodceField
        End Get
        Set(value As String)
            ' Plain store with no check. Any string, including Nothing or an empty one, is later
            ' handed unchanged to the idOsobyPuvodce parameter.
            Me.idOsobyPuvodceField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property datumUdalostZrusena() As Date
        Get
            Return Me.datumUdalostZrusenaField
        End Get
        Set(value As Date)
            ' Setting the date here does not touch datumUdalostZrusenaSpecified. Code that fills
            ' this object by hand must also set that flag to True; otherwise UlozSeDoDb writes
            ' NULL and serialization omits the element.
            Me.datumUdalostZrusenaField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still pairs it with
    ''' datumUdalostZrusena through the member name followed by Specified, so renaming either side
    ''' breaks the pairing.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumUdalostZrusenaSpecified() As Boolean
        Get
            Return Me.datumUdalostZrusenaFieldSpecified
        End Get
        Set(value As Boolean)
            ' Setting True while the date still holds Date.MinValue makes UlozSeDoDb pass
            ' Date.MinValue to the database, because this column has no year check.
            Me.datumUdalostZrusenaFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Deserialized into a vecComplexType when the element is present. If it stays Nothing,
    ''' UlozSeDoDb skips the vec save and writes no vec rows.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property vec() As vecComplexType
        Get
            Return Me.vecField
        End Get
        Set(value As vecComplexType)
            Me.vecField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property osoba() As osobaComplexType
        Get
            Return Me.osobaField
        End Get
        Set(value As osobaComplexType)
            ' UlozSeDoDb reads this property only after the event insert. Replacing osoba
            ' afterwards has no effect on rows already written.
            Me.osobaField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property cis_udalost() As cis_udalostComplexType
        Get
            Return Me.cis_udalostField
        End Get
        Set(value As cis_udalostComplexType)
            Me.cis_udalostField = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the nested poznamkaXSD element. UlozSeDoDb saves it third, after osoba and vec.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property poznamkaXSD() As poznamkaXSDComplexType
        Get
            Return Me.poznamkaXSDField
        End Get
        Set(value As poznamkaXSDComplexType)
            Me.poznamkaXSDField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property obecnyText() As String
        Get
            Return Me.obecnyTextField
        End Get
        Set(value As String)
            ' Free text kept as read from the XML. UlozSeDoDb does not trim or shorten it before
            ' binding it to the obecnyText parameter.
            Me.obecnyTextField = value
        End Set
    End Property

    ''' <summary>
    ''' DataType "date" maps this to xs:date, so only the calendar day is read and written. Dates
    ''' without a DataType, such as datumUdalostZrusena, map to xs:dateTime and keep the time of
    ''' day.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumPravniMoci() As Date
        Get
            ' Returns Date.MinValue when the element was absent, so anyone reading it directly
            ' should check datumPravniMociSpecified first.
            Return Me.datumPravniMociField
        End Get
        Set(value As Date)
            Me.datumPravniMociField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumPravniMociSpecified() As Boolean
        Get
            Return Me.datumPravniMociFieldSpecified
        End Get
        Set(value As Boolean)
            Me.datumPravniMociFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Both priznak members are strings, not Boolean. UlozSeDoDb copies whatever text the XML
    ''' carried into VarChar parameters without conversion or check.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property priznakAnVedlejsiUdalost() As String
        Get
            Return Me.priznakAnVedlejsiUdalostField
        End Get
        Set(value As String)
            Me.priznakAnVedlejsiUdalostField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property priznakAnVedlejsiDokument() As String
        Get
            Return Me.priznakAnVedlejsiDokumentField
        End Get
        Set(value As String)
            Me.priznakAnVedlejsiDokumentField = value
        End Set
    End Property

    ''' <summary>
    ''' Declared UInteger, so XmlSerializer reads it as xs:unsignedInt. A negative or non-numeric
    ''' value in the XML makes deserialization fail before UlozSeDoDb can run.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property bcVecHlavni() As UInteger
        Get
            Return Me.bcVecHlavniField
        End Get
        Set(value As UInteger)
            Me.bcVecHlavniField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property bcVecHlavniSpecified() As Boolean
        Get
            Return Me.bcVecHlavniFieldSpecified
        End Get
        Set(value As Boolean)
            Me.bcVecHlavniFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhVecHlavni() As String
        Get
            Return Me.druhVecHlavniField
        End Get
        Set(value As String)
            Me.druhVecHlavniField = value
        End Set
    End Property

    ''' <summary>
    ''' The flag, not the number, decides what is stored. For example, rocnikHlavni 0 with
    ''' rocnikHlavniSpecified True stores 0, while the same 0 with the flag False stores NULL.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property rocnikHlavni() As UInteger
        Get
            Return Me.rocnikHlavniField
        End Get
        Set(value As UInteger)
            Me.rocnikHlavniField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer sets this while reading. When writing XML, False drops the rocnikHlavni
    ''' element from the output even if the number is nonzero.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property rocnikHlavniSpecified() As Boolean
        Get
            Return Me.rocnikHlavniFieldSpecified
        End Get
        Set(value As Boolean)
            Me.rocnikHlavniFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Read as xs:date like datumPravniMoci, but UlozSeDoDb applies no year check to it. A present
    ''' date of 0001-01-01 is passed to the database as is.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumSpojeni() As Date
        Get
            Return Me.datumSpojeniField
        End Get
        Set(value As Date)
            Me.datumSpojeniField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumSpojeniSpecified() As Boolean
        Get
            Return Me.datumSpojeniFieldSpecified
        End Get
        Set(value As Boolean)
            Me.datumSpojeniFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumOddeleni() As Date
        Get
            Return Me.datumOddeleniField
        End Get
        Set(value As Date)
            Me.datumOddeleniField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumOddeleniSpecified() As Boolean
        Get
            Return Me.datumOddeleniFieldSpecified
        End Get
        Set(value As Boolean)
            Me.datumOddeleniFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' druhOddilPrihl is a string with no flag. It may be present while cisloOddiluPrihl is absent,
    ''' or the reverse, and each is stored on its own.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhOddilPrihl() As String
        Get
            Return Me.druhOddilPrihlField
        End Get
        Set(value As String)
            Me.druhOddilPrihlField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property cisloOddiluPrihl() As UInteger
        Get
            Return Me.cisloOddiluPrihlField
        End Get
        Set(value As UInteger)
            Me.cisloOddiluPrihlField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property cisloOddiluPrihlSpecified() As Boolean
        Get
            Return Me.cisloOddiluPrihlFieldSpecified
        End Get
        Set(value As Boolean)
            Me.cisloOddiluPrihlFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text and stored only as a column of the event row. UlozSeDoDb does not pass it to
    ''' osoba.UlozSeDoDb.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property osobaVeritel() As String
        Get
            Return Me.osobaVeritelField
        End Get
        Set(value As String)
            Me.osobaVeritelField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property priznakPlatnyVeritel() As String
        Get
            Return Me.priznakPlatnyVeritelField
        End Get
        Set(value As String)
            Me.priznakPlatnyVeritelField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property priznakMylnyZapisVeritelPohled() As String
        Get
            Return Me.priznakMylnyZapisVeritelPohledField
        End Get
        Set(value As String)
            Me.priznakMylnyZapisVeritelPohledField = value
        End Set
    End Property

    ''' <summary>
    ''' Because of the year rule in UlozSeDoDb, a present value is not always stored. A present
    ''' 1800-06-30 still becomes NULL, while 1801-03-15 is kept.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumUstanoveniSpravce() As Date
        Get
            Return Me.datumUstanoveniSpravceField
        End Get
        Set(value As Date)
            Me.datumUstanoveniSpravceField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumUstanoveniSpravceSpecified() As Boolean
        Get
            Return Me.datumUstanoveniSpravceFieldSpecified
        End Get
        Set(value As Boolean)
            Me.datumUstanoveniSpravceFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumZverejneniOpraveneUdalosti() As Date
        Get
            Return Me.datumZverejneniOpraveneUdalostiField
        End Get
        Set(value As Date)
            Me.datumZverejneniOpraveneUdalostiField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumZverejneniOpraveneUdalostiSpecified() As Boolean
        Get
            Return Me.datumZverejneniOpraveneUdalostiFieldSpecified
        End Get
        Set(value As Boolean)
            Me.datumZverejneniOpraveneUdalostiFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumVyskrtnuti() As Date
        Get
            Return Me.datumVyskrtnutiField
        End Get
        Set(value As Date)
            Me.datumVyskrtnutiField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumVyskrtnutiSpecified() As Boolean
        Get
            Return Me.datumVyskrtnutiFieldSpecified
        End Get
        Set(value As Boolean)
            Me.datumVyskrtnutiFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' The four VsNs members, bcVecVsNs, druhVecVsNs, rocnikVsNs and senatVsNs, are independent
    ''' elements. Each UInteger among them carries its own flag, so the XML may supply any
    ''' combination.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property bcVecVsNs() As UInteger
        Get
            Return Me.bcVecVsNsField
        End Get
        Set(value As UInteger)
            Me.bcVecVsNsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property bcVecVsNsSpecified() As Boolean
        Get
            Return Me.bcVecVsNsFieldSpecified
        End Get
        Set(value As Boolean)
            Me.bcVecVsNsFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhVecVsNs() As String
        Get
            Return Me.druhVecVsNsField
        End Get
        Set(value As String)
            Me.druhVecVsNsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property rocnikVsNs() As UInteger
        Get
            Return Me.rocnikVsNsField
        End Get
        Set(value As UInteger)
            Me.rocnikVsNsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property rocnikVsNsSpecified() As Boolean
        Get
            Return Me.rocnikVsNsFieldSpecified
        End Get
        Set(value As Boolean)
            Me.rocnikVsNsFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property senatVsNs() As UInteger
        Get
            Return Me.senatVsNsField
        End Get
        Set(value As UInteger)
            Me.senatVsNsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property senatVsNsSpecified() As Boolean
        Get
            Return Me.senatVsNsFieldSpecified
        End Get
        Set(value As Boolean)
            Me.senatVsNsFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' The ICm group mirrors the VsNs group: three UInteger members with their own flags plus the
    ''' string druhVecICm, each read and stored independently.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property bcVecICm() As UInteger
        Get
            Return Me.bcVecICmField
        End Get
        Set(value As UInteger)
            Me.bcVecICmField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property bcVecICmSpecified() As Boolean
        Get
            Return Me.bcVecICmFieldSpecified
        End Get
        Set(value As Boolean)
            Me.bcVecICmFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhVecICm() As String
        Get
            Return Me.druhVecICmField
        End Get
        Set(value As String)
            Me.druhVecICmField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property rocnikICm() As UInteger
        Get
            Return Me.rocnikICmField
        End Get
        Set(value As UInteger)
            Me.rocnikICmField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property rocnikICmSpecified() As Boolean
        Get
            Return Me.rocnikICmFieldSpecified
        End Get
        Set(value As Boolean)
            Me.rocnikICmFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property senatICm() As UInteger
        Get
            Return Me.senatICmField
        End Get
        Set(value As UInteger)
            Me.senatICmField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property senatICmSpecified() As Boolean
        Get
            Return Me.senatICmFieldSpecified
        End Get
        Set(value As Boolean)
            Me.senatICmFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Read from an attribute on the root element, not from a child element.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property verzeXsd() As String
        Get
            Return Me.verzeXsdField
        End Get
        Set(value As String)
            Me.verzeXsdField = value
        End Set
    End Property

    ''' <summary>
    ''' Inserts this event as one row in ire_udalost, then saves the nested osoba, vec, poznamkaXSD
    ''' and cis_udalost parts. Id_Udalost, spisZnacka, oddil and poradiVOddilu come from the
    ''' wrapping service record zaznam, not from the XML. A caller gets either True or an exception.
    ''' </summary>
    Friend Function UlozSeDoDb(zaznam As WsIsir.IsirPub001Data) As Boolean

        ' The only value a caller can see; every failure leaves through the Throw in the Catch
        ' block.
        UlozSeDoDb = True

        ' The 32 placeholders must match the 32 parameters added below in both count and order.
        ' Adding a column means adding a ? and a parameter at the same position.
        Dim sqlUdalost As String = "INSERT INTO ire_udalost (Id_Udalost, spisZnacka, oddil, poradiVOddilu, verzeXsd, idOsobyPuvodce, datumUdalostZrusena, obecnyText, datumPravniMoci, priznakAnVedlejsiUdalost, priznakAnVedlejsiDokument, bcVecHlavni, druhVecHlavni, rocnikHlavni, datumSpojeni, datumOddeleni, druhOddilPrihl, cisloOddiluPrihl, osobaVeritel, priznakPlatnyVeritel, priznakMylnyZapisVeritelPohled, datumUstanoveniSpravce, datumZverejneniOpraveneUdalost, datumVyskrtnuti, bcVecVsNs, druhVecVsNs, rocnikVsNs, senatVsNs, bcVecICm, druhVecICm, rocnikICm, senatICm) VALUES (?,?,?,?,?,?,?,?,  ?,?,?,?,?,?,?,  ?,?,?,?,?,?, ?,?,?,?,?,?,?,?, ?,?,?)"

        ' The SQL text above is a fixed literal built outside the Try. Everything from opening the
        ' connection to the last child save is inside, so every failure gets the same wrapping.
        Try

            ' Opens its own connection from the shared connection string. Each child save opens
            ' another one, so no transaction spans the event and its parts.
            Using dbConn As New OleDbConnection(Syvafen.Fenix.SpolecneKlient.ConnectionKeeper.ConnString)

                ' A failure to open the connection, such as a bad connection string or an
                ' unreachable server, goes to the Catch before anything has been written.
                dbConn.Open()

                ' The command is disposed at its End Using, before the child saves start, but the
                ' connection itself stays open until they finish.
                Using dbCmd As New OleDbCommand(sqlUdalost, dbConn)
                    With dbCmd

                        'parametry
                        With .Parameters
                            ' OleDb binds ? placeholders by position and ignores parameter names,
                            ' so this list must follow the column order of the INSERT exactly. The
                            ' names serve only as labels.
                            .Add(New OleDbParameter("Id_Udalost", OleDbType.Integer)).Value = zaznam.id
                            ' spisZnacka and oddil come straight from the service record with no
                            ' flag check. Id_Udalost above uses zaznam.id, the same value later
                            ' passed to every child save, which is what ties their rows to this
                            ' one.
                            .Add(New OleDbParameter("spisZnacka", OleDbType.VarChar)).Value = zaznam.spisZnacka
                            .Add(New OleDbParameter("oddil", OleDbType.VarChar)).Value = zaznam.oddil
                            ' Uses the Specified flag of the service record in the same way as the
                            ' XML members: an absent value is stored as NULL.
                            .Add(New OleDbParameter("poradiVOddilu", OleDbType.Integer)).Value = IIf(zaznam.poradiVOddiluSpecified, zaznam.poradiVOddilu, DBNull.Value)
                            ' The root attribute value is stored as text with no comparison
                            ' against any expected schema version.
                            .Add(New OleDbParameter("verzeXsd", OleDbType.VarChar)).Value = Me.verzeXsd
                            .Add(New OleDbParameter("idOsobyPuvodce", OleDbType.VarChar)).Value = Me.idOsobyPuvodce
                            ' IIf returns Object, which lets a Date and DBNull.Value share one
                            ' expression. It always evaluates both arguments, so neither may be a
                            ' call that throws or has side effects when the value is missing.
                            .Add(New OleDbParameter("datumUdalostZrusena", OleDbType.Date)).Value = IIf(Me.datumUdalostZrusenaSpecified, Me.datumUdalostZrusena, DBNull.Value)
                            .Add(New OleDbParameter("obecnyText", OleDbType.VarChar)).Value = Me.obecnyText
                            ' Beyond the Specified check, a date with year 1800 or earlier is
                            ' stored as NULL. For example, 0001-01-01 gives NULL and 1801-01-01 is
                            ' kept. Only this column, datumUstanoveniSpravce and
                            ' datumZverejneniOpraveneUdalost apply the year check; the other dates
                            ' are stored as read.
                            .Add(New OleDbParameter("datumPravniMoci", OleDbType.Date)).Value = IIf(Me.datumPravniMociSpecified And Me.datumPravniMoci.Year > 1800, Me.datumPravniMoci, DBNull.Value)
                            .Add(New OleDbParameter("priznakAnVedlejsiUdalost", OleDbType.VarChar)).Value = Me.priznakAnVedlejsiUdalost
                            .Add(New OleDbParameter("priznakAnVedlejsiDokument", OleDbType.VarChar)).Value = Me.priznakAnVedlejsiDokument
                            ' IIf boxes the UInteger into Object before it reaches the
                            ' Integer-typed parameter. For example, bcVecHlavni 0 with its flag
                            ' True stores 0, and with the flag False stores NULL.
                            .Add(New OleDbParameter("bcVecHlavni", OleDbType.Integer)).Value = IIf(Me.bcVecHlavniSpecified, Me.bcVecHlavni, DBNull.Value)
                            .Add(New OleDbParameter("druhVecHlavni", OleDbType.VarChar)).Value = Me.druhVecHlavni
                            .Add(New OleDbParameter("rocnikHlavni", OleDbType.Integer)).Value = IIf(Me.rocnikHlavniSpecified, Me.rocnikHlavni, DBNull.Value)
                            .Add(New OleDbParameter("datumSpojeni", OleDbType.Date)).Value = IIf(Me.datumSpojeniSpecified, Me.datumSpojeni, DBNull.Value)
                            .Add(New OleDbParameter("datumOddeleni", OleDbType.Date)).Value = IIf(Me.datumOddeleniSpecified, Me.datumOddeleni, DBNull.Value)
                            .Add(New OleDbParameter("druhOddilPrihl", OleDbType.VarChar)).Value = Me.druhOddilPrihl
                            .Add(New OleDbParameter("cisloOddiluPrihl", OleDbType.Integer)).Value = IIf(Me.cisloOddiluPrihlSpecified, Me.cisloOddiluPrihl, DBNull.Value)
                            .Add(New OleDbParameter("osobaVeritel", OleDbType.VarChar)).Value = Me.osobaVeritel
                            .Add(New OleDbParameter("priznakPlatnyVeritel", OleDbType.VarChar)).Value = Me.priznakPlatnyVeritel
                            .Add(New OleDbParameter("priznakMylnyZapisVeritelPohled", OleDbType.VarChar)).Value = Me.priznakMylnyZapisVeritelPohled
                            ' The same year rule as datumPravniMoci: a present date whose year is
                            ' 1800 or earlier becomes NULL.
                            .Add(New OleDbParameter("datumUstanoveniSpravce", OleDbType.Date)).Value = IIf(Me.datumUstanoveniSpravceSpecified And Me.datumUstanoveniSpravce.Year > 1800, Me.datumUstanoveniSpravce, DBNull.Value)
                            ' The column and parameter end in Udalost while the property ends in
                            ' Udalosti. The value still lands in the right column because this is
                            ' the 23rd parameter and datumZverejneniOpraveneUdalost is the 23rd
                            ' column. And evaluates both sides, which is harmless here because
                            ' reading Year from a Date cannot throw; Date.MinValue has Year 1 and
                            ' so gives NULL.
                            .Add(New OleDbParameter("datumZverejneniOpraveneUdalost", OleDbType.Date)).Value = IIf(Me.datumZverejneniOpraveneUdalostiSpecified And Me.datumZverejneniOpraveneUdalosti.Year > 1800, Me.datumZverejneniOpraveneUdalosti, DBNull.Value)
                            .Add(New OleDbParameter("datumVyskrtnuti", OleDbType.Date)).Value = IIf(Me.datumVyskrtnutiSpecified, Me.datumVyskrtnuti, DBNull.Value)
                            ' The VsNs flags are checked one by one. A row can therefore hold
                            ' bcVecVsNs and rocnikVsNs while senatVsNs is NULL, depending only on
                            ' which elements the XML had.
                            .Add(New OleDbParameter("bcVecVsNs", OleDbType.Integer)).Value = IIf(Me.bcVecVsNsSpecified, Me.bcVecVsNs, DBNull.Value)
                            .Add(New OleDbParameter("druhVecVsNs", OleDbType.VarChar)).Value = Me.druhVecVsNs
                            .Add(New OleDbParameter("rocnikVsNs", OleDbType.Integer)).Value = IIf(Me.rocnikVsNsSpecified, Me.rocnikVsNs, DBNull.Value)
                            .Add(New OleDbParameter("senatVsNs", OleDbType.VarChar)).Value = IIf(Me.senatVsNsSpecified, Me.senatVsNs, DBNull.Value)
                            .Add(New OleDbParameter("bcVecICm", OleDbType.Integer)).Value = IIf(Me.bcVecICmSpecified, Me.bcVecICm, DBNull.Value)
                            .Add(New OleDbParameter("druhVecICm", OleDbType.VarChar)).Value = Me.druhVecICm
                            .Add(New OleDbParameter("rocnikICm", OleDbType.Integer)).Value = IIf(Me.rocnikICmSpecified, Me.rocnikICm, DBNull.Value)
                            .Add(New OleDbParameter("senatICm", OleDbType.Integer)).Value = IIf(Me.senatICmSpecified, Me.senatICm, DBNull.Value)
                        End With 'parametry

                        ' Inserts the event row before any child row, so each child insert below
                        ' runs after a row with this Id_Udalost exists. Each statement commits on
                        ' its own connection, so if a child save throws, this row stays in the
                        ' table.
                        .ExecuteNonQuery()

                    End With 'Command
                End Using


                ' Parts missing from the XML are skipped, so none of their rows is written. Every
                ' part is linked by zaznam.id; osoba and vec also receive the case number
                ' spisZnacka.
                If Not osoba Is Nothing Then Me.osoba.UlozSeDoDb(zaznam.id, zaznam.spisZnacka)
                ' Children run in a fixed order: osoba, vec, poznamkaXSD, cis_udalost. If one
                ' throws, the parts before it are already saved and the ones after it are not
                ' attempted, since the exception leaves the Using block at once.
                If Not Me.vec Is Nothing Then Me.vec.UlozSeDoDb(zaznam.id, zaznam.spisZnacka)
                If Not poznamkaXSD Is Nothing Then Me.poznamkaXSD.UlozSeDoDb(zaznam.id)
                ' cis_udalost is saved last, so its rows are written only when the event insert
                ' and every earlier part succeeded.
                If Not cis_udalost Is Nothing Then Me.cis_udalost.UlozSeDoDb(zaznam.id) 'cisUdalostComplexType
                ' Runs only on the normal path. When an exception leaves the block, this line is
                ' skipped and the Using block's Dispose closes the connection instead.
                dbConn.Close()

            End Using 'connection

        Catch ex As Exception
            'prerazit chybu
            UlozSeDoDb = False
            ' Wraps the error with a prefix and keeps the original as InnerException. Child saves
            ' throw already-wrapped errors, so messages nest, for example "Nastala chyba při
            ' ukládání Události: Nastala chyba při ukládání Věci: " followed by the database
            ' message.
            Throw New Exception("Nastala chyba při ukládání Události: " & ex.Message, ex)

        End Try

    End Function


End Class
