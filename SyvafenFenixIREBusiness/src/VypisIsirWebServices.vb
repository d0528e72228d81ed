' Four XML-serialisable classes hold the elements of a web-service message. Each can write itself
' as one row of a matching ire_ table through OleDb, tagged with an event id supplied by the
' caller. XmlSerializer fills the public properties. Optional dates come with a companion
' ...Specified flag recording whether the element was present, and the save methods turn absent or
' default dates into database NULL. A person save also saves its nested address, and every save
' opens its own connection from ConnectionKeeper.ConnString, so rows written by separate calls
' share no transaction. A generic comparer at the end sorts lists of any type by one property read
' through reflection.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Web.Services.Protocols
Imports System.Data.OleDb

Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' Note element with a validity date, a URI and a change description, read as unqualified children
''' in the declared XML namespace. Unlike the other classes it has no presence flag for its date, so
''' whatever datumPlatiOd holds is what gets stored.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.cca.cz/isir/poznamka")> _
Public Class poznamkaXSDComplexType

    ''' <summary>
    ''' Backing fields; the properties below only read and write them, with no validation or
    ''' conversion.
    ''' </summary>
    Private datumPlatiOdField As Date
    Private uRIField As String
    Private popisZmenyField As String

    ''' <summary>
    ''' Inserts this note as one row of ire_poznamkaXSD linked to IdUdalost. It returns True on
    ''' success. Any failure in opening, binding or executing is rethrown wrapped in a new exception
    ''' whose message starts with a Czech prefix and keeps the original as InnerException, so
    ''' callers learn of a failure through the exception rather than through the return value.
    ''' </summary>
    Friend Function UlozSeDoDb(ByVal IdUdalost As Long) As Boolean
        UlozSeDoDb = True
        ' OleDb binds ? placeholders by position, not by name, so the parameters below must be
        ' added in exactly the column order listed here; the parameter names are only labels.
        Dim sql As String = "INSERT INTO ire_poznamkaXSD (datumPlatiOd, URI, popisZmeny, Id_Udalost) VALUES (?,?,?,?)"
        Try
            ' The Using blocks dispose the command and connection even when ExecuteNonQuery
            ' throws, so a failed insert does not leave the connection open.
            Using con As New OleDbConnection(ConnectionKeeper.ConnString)
                con.Open()
                Using com As New OleDbCommand(sql, con)
                    With com
                        With .Parameters
                            ' No Specified flag or year test guards this date: if the element was
                            ' absent, the default Date value is what reaches the column.
                            .Add(New OleDbParameter("datumPlatiOd", OleDbType.Date)).Value = datumPlatiOd
                            .Add(New OleDbParameter("URI", OleDbType.VarChar)).Value = URI
                            .Add(New OleDbParameter("popisZmeny", OleDbType.VarChar)).Value = popisZmeny
                            .Add(New OleDbParameter("Id_Udalost", OleDbType.Integer)).Value = IdUdalost
                        End With

                        com.ExecuteNonQuery()
                    End With
                End Using
                con.Close()
            End Using
        Catch ex As Exception
            UlozSeDoDb = False
            ' Example: a database error with message X surfaces to the caller as "Nastala chyba
            ' při ukládání Poznámky: X", with the original exception as InnerException.
            Throw New Exception("Nastala chyba při ukládání Poznámky: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Unqualified form: the element is matched by local name without a namespace, as a plain child
    ''' of the note element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property datumPlatiOd() As Date
        Get
            Return Me.datumPlatiOdField
        End Get
        Set(ByVal value As Date)
            Me.datumPlatiOdField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property URI() As String
        Get
            Return Me.uRIField
        End Get
        Set(ByVal value As String)
            Me.uRIField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property popisZmeny() As String
        Get
            Return Me.popisZmenyField
        End Get
        Set(ByVal value As String)
            Me.popisZmenyField = value
        End Set
    End Property
End Class

''' <summary>
''' Code-list entry received with an event: a numeric id, two descriptions, optional creation and
''' cancellation dates with presence flags, and a text flag, all mapped to the same XML namespace as
''' the note.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.cca.cz/isir/poznamka")> _
Public Class cis_udalostComplexType

    ''' <summary>
    ''' Integer, so an absent element leaves 0 here, and 0 is stored rather than NULL.
    ''' </summary>
    Private idCisUdalostiProWsField As Integer
    Private popisCisUdalostiField As String
    Private popisZmenyField As String
    Private datumZalozeniCisUdalostiField As Date
    ''' <summary>
    ''' Stays False unless XmlSerializer read the matching element or code sets it; UlozSeDoDb uses
    ''' it to decide between the date and NULL.
    ''' </summary>
    Private datumZalozeniCisUdalostiFieldSpecified As Boolean
    Private datumZruseniCisUdalostiField As Date
    Private datumZruseniCisUdalostiFieldSpecified As Boolean
    Private priznakAnInterniCisUdalostField As String

    ''' <summary>
    ''' Inserts one ire_cis_udalost row linked to IdUdalost, with the same True-or-throw contract as
    ''' the note save and its own message prefix.
    ''' </summary>
    Friend Function UlozSeDoDb(ByVal IdUdalost As Long) As Boolean
        UlozSeDoDb = True
        ' Seven placeholders, bound in the order of the column list; a new column needs its
        ' parameter added at the same position.
        Dim sql As String = "INSERT INTO ire_cis_udalost (idCisUdalostiProWs, popisCisUdalosti, popisZmeny, datumZalozeniCisUdalosti, datumZruseniCisUdalosti, priznakAnInterniCisUdalost, Id_Udalost) VALUES (?,?,?,?, ?,?,?)"
        Try
            Using con As New OleDbConnection(ConnectionKeeper.ConnString)
                con.Open()
                Using com As New OleDbCommand(sql, con)
                    With com
                        With .Parameters
                            .Add(New OleDbParameter("idCisUdalostiProWs", OleDbType.Integer)).Value = idCisUdalostiProWs
                            .Add(New OleDbParameter("popisCisUdalosti", OleDbType.VarChar)).Value = popisCisUdalosti
                            .Add(New OleDbParameter("popisZmeny", OleDbType.VarChar)).Value = popisZmeny
                            ' Here the dates depend only on their Specified flag, with no year
                            ' test: False gives NULL, True sends the value even if it is the
                            ' default Date. IIf evaluates both branches, which does no harm
                            ' because both are plain reads.
                            .Add(New OleDbParameter("datumZalozeniCisUdalosti", OleDbType.Date)).Value = IIf(datumZalozeniCisUdalostiSpecified, datumZalozeniCisUdalosti, DBNull.Value)
                            .Add(New OleDbParameter("datumZruseniCisUdalosti", OleDbType.Date)).Value = IIf(datumZruseniCisUdalostiSpecified, datumZruseniCisUdalosti, DBNull.Value)
                            .Add(New OleDbParameter("priznakAnInterniCisUdalost", OleDbType.VarChar)).Value = priznakAnInterniCisUdalost
                            .Add(New OleDbParameter("Id_Udalost", OleDbType.Integer)).Value = IdUdalost
                        End With

                        com.ExecuteNonQuery()
                    End With
                End Using
                con.Close()
            End Using
        Catch ex As Exception
            UlozSeDoDb = False
            Throw New Exception("Nastala chyba při ukládání Číselníku události: " & ex.Message, ex)
        End Try
    End Function

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property idCisUdalostiProWs() As Integer
        Get
            Return Me.idCisUdalostiProWsField
        End Get
        Set(ByVal value As Integer)
            Me.idCisUdalostiProWsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property popisCisUdalosti() As String
        Get
            Return Me.popisCisUdalostiField
        End Get
        Set(ByVal value As String)
            Me.popisCisUdalostiField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property popisZmeny() As String
        Get
            Return Me.popisZmenyField
        End Get
        Set(ByVal value As String)
            Me.popisZmenyField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property datumZalozeniCisUdalosti() As Date
        Get
            Return Me.datumZalozeniCisUdalostiField
        End Get
        Set(ByVal value As Date)
            Me.datumZalozeniCisUdalostiField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer convention: a Boolean property named after a member plus Specified tells
    ''' whether that optional element was present. The serializer sets it True when it reads the
    ''' element and writes the element only when it is True; XmlIgnore keeps the flag itself out of
    ''' the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumZalozeniCisUdalostiSpecified() As Boolean
        Get
            Return Me.datumZalozeniCisUdalostiFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.datumZalozeniCisUdalostiFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property datumZruseniCisUdalosti() As Date
        Get
            Return Me.datumZruseniCisUdalostiField
        End Get
        Set(ByVal value As Date)
            Me.datumZruseniCisUdalostiField = value
        End Set
    End Property

    ''' <summary>
    ''' Presence flag for datumZruseniCisUdalosti, following the same convention as the
    ''' creation-date flag.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumZruseniCisUdalostiSpecified() As Boolean
        Get
            Return Me.datumZruseniCisUdalostiFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.datumZruseniCisUdalostiFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property priznakAnInterniCisUdalost() As String
        Get
            Return Me.priznakAnInterniCisUdalostField
        End Get
        Set(ByVal value As String)
            Me.priznakAnInterniCisUdalostField = value
        End Set
    End Property
End Class

''' <summary>
''' Address of a person, with residence dates, postal fields, contact numbers and a free-text form.
''' osobaComplexType.UlozSeDoDb saves it, supplying the case mark and event id.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.cca.cz/isir/poznamka")> _
Public Class adresaComplexType

    Private druhAdresyField As String
    Private datumPobytOdField As Date
    Private datumPobytDoField As Date
    Private datumPobytDoFieldSpecified As Boolean
    Private mestoField As String
    Private uliceField As String
    Private cisloPopisneField As String
    Private okresField As String
    Private zemeField As String
    Private pscField As String
    Private telefonField As String
    Private faxField As String
    Private textAdresyField As String
    Private idAdresyField As String

    ''' <summary>
    ''' Inserts one ire_adresa row. The argument order, case mark first and event id second, is the
    ''' reverse of osobaComplexType.UlozSeDoDb; both values go into the last two columns.
    ''' </summary>
    Friend Function UlozSeDoDb(ByVal spisovaZnacka As String, ByVal IdUdalost As Long) As Boolean
        UlozSeDoDb = True
        ' Fifteen placeholders in five-column groups, matching the fifteen parameters added below
        ' in the same order.
        Dim sql As String = "INSERT INTO ire_adresa (idAdresy, druhAdresy, datumPobytOd, datumPobytDo, mesto, ulice, cisloPopisne, okres, zeme, psc, telefon, fax, textAdresy, spisZnacka,Id_Udalost) VALUES (?,?,?,?,?, ?,?,?,?,?, ?,?,?,?,?)"
        Try
            Using con As New OleDbConnection(ConnectionKeeper.ConnString)
                con.Open()
                Using com As New OleDbCommand(sql, con)
                    With com

                        With .Parameters
                            .Add(New OleDbParameter("idAdresy", OleDbType.VarChar)).Value = idAdresy
                            .Add(New OleDbParameter("druhAdresy", OleDbType.VarChar)).Value = druhAdresy
                            ' datumPobytOd has no presence flag, so a Year > 1800 test stands in
                            ' for one. An absent element leaves the default Date with Year 1; 1 >
                            ' 1800 is False, so DBNull is sent. Any real date with a larger year
                            ' is sent as is.
                            .Add(New OleDbParameter("datumPobytOd", OleDbType.Date)).Value = IIf(datumPobytOd.Year > 1800, datumPobytOd, DBNull.Value)
                            ' The end date needs both its Specified flag and a year above 1800.
                            ' Boolean And does not short-circuit here, so both sides are
                            ' evaluated, but both only read properties.
                            .Add(New OleDbParameter("datumPobytDo", OleDbType.Date)).Value = IIf(datumPobytDoSpecified And datumPobytDo.Year > 1800, datumPobytDo, DBNull.Value)
                            .Add(New OleDbParameter("mesto", OleDbType.VarChar)).Value = mesto
                            .Add(New OleDbParameter("ulice", OleDbType.VarChar)).Value = ulice
                            .Add(New OleDbParameter("cisloPopisne", OleDbType.VarChar)).Value = cisloPopisne
                            .Add(New OleDbParameter("okres", OleDbType.VarChar)).Value = okres
                            .Add(New OleDbParameter("zeme", OleDbType.VarChar)).Value = zeme
                            .Add(New OleDbParameter("psc", OleDbType.VarChar)).Value = psc
                            .Add(New OleDbParameter("telefon", OleDbType.VarChar)).Value = telefon
                            .Add(New OleDbParameter("fax", OleDbType.VarChar)).Value = fax
                            .Add(New OleDbParameter("textAdresy", OleDbType.VarChar)).Value = textAdresy
                            ' The case mark comes from the argument, not from the XML. Among the
                            ' four tables written in this file, only ire_adresa stores it.
                            .Add(New OleDbParameter("spisZnacka", OleDbType.VarChar)).Value = spisovaZnacka
                            .Add(New OleDbParameter("Id_Udalost", OleDbType.Integer)).Value = IdUdalost
                        End With

                        com.ExecuteNonQuery()
                    End With
                End Using
                con.Close()
            End Using
        Catch ex As Exception
            UlozSeDoDb = False
            Throw New Exception("Nastala chyba při ukládání Adresy: " & ex.Message, ex)
        End Try
    End Function

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhAdresy() As String
        Get
            Return Me.druhAdresyField
        End Get
        Set(ByVal value As String)
            Me.druhAdresyField = value
        End Set
    End Property

    ''' <summary>
    ''' DataType date maps the element to xs:date, so only the date part is read or written and the
    ''' time of day stays at midnight.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumPobytOd() As Date
        Get
            Return Me.datumPobytOdField
        End Get
        Set(ByVal value As Date)
            Me.datumPobytOdField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumPobytDo() As Date
        Get
            Return Me.datumPobytDoField
        End Get
        Set(ByVal value As Date)
            Me.datumPobytDoField = value
        End Set
    End Property

    ''' <summary>
    ''' Presence flag for datumPobytDo; XmlSerializer sets it when the element is read, and the save
    ''' checks it together with the year.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumPobytDoSpecified() As Boolean
        Get
            Return Me.datumPobytDoFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.datumPobytDoFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property mesto() As String
        Get
            Return Me.mestoField
        End Get
        Set(ByVal value As String)
            Me.mestoField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property ulice() As String
        Get
            Return Me.uliceField
        End Get
        Set(ByVal value As String)
            Me.uliceField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property cisloPopisne() As String
        Get
            Return Me.cisloPopisneField
        End Get
        Set(ByVal value As String)
            Me.cisloPopisneField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property okres() As String
        Get
            Return Me.okresField
        End Get
        Set(ByVal value As String)
            Me.okresField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property zeme() As String
        Get
            Return Me.zemeField
        End Get
        Set(ByVal value As String)
            Me.zemeField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property psc() As String
        Get
            Return Me.pscField
        End Get
        Set(ByVal value As String)
            Me.pscField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property telefon() As String
        Get
            Return Me.telefonField
        End Get
        Set(ByVal value As String)
            Me.telefonField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property fax() As String
        Get
            Return Me.faxField
        End Get
        Set(ByVal value As String)
            Me.faxField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property textAdresy() As String
        Get
            Return Me.textAdresyField
        End Get
        Set(ByVal value As String)
            Me.textAdresyField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property idAdresy() As String
        Get
            Return Me.idAdresyField
        End Get
        Set(ByVal value As String)
            Me.idAdresyField = value
        End Set
    End Property
End Class

''' <summary>
''' Participant in the proceedings: identity, role, naming and title fields, identification numbers,
''' two optional dates with presence flags, and one nested address element.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.cca.cz/isir/poznamka")> _
Public Class osobaComplexType

    Private idOsobyField As String
    Private druhRoleVRizeniField As String
    Private druhSpravceField As String
    Private nazevOsobyField As String
    Private nazevOsobyObchodniField As String
    Private druhOsobyField As String
    Private druhPravniFormaField As String
    Private jmenoField As String
    Private titulPredField As String
    Private titulZaField As String
    Private icField As String
    Private dicField As String
    Private rcField As String
    Private datumOsobaVeVeciZrusenaField As Date
    Private datumOsobaVeVeciZrusenaFieldSpecified As Boolean
    Private adresaField As adresaComplexType
    Private datumNarozeniField As Date
    Private datumNarozeniFieldSpecified As Boolean

    ''' <summary>
    ''' Role values are held as text with Czech diacritics, so any comparison against
    ''' druhRoleVRizeni must use exactly this accented spelling.
    ''' </summary>
    Public Const ROLE_SPRAVCE As String = "SPRÁVCE"
    Public Const ROLE_DLUZNIK As String = "DLUŽNÍK"

    ''' <summary>
    ''' Inserts the person into ire_osoba and then, if an address element was present, saves it
    ''' through adresa.UlozSeDoDb with the same event id and the case mark. The case mark itself is
    ''' not stored in the person row.
    ''' </summary>
    Friend Function UlozSeDoDb(ByVal IdUdalost As Long, ByVal spisovaZnacka As String) As Boolean
        UlozSeDoDb = True
        'Uloží se adresa
        Dim sql As String = "INSERT INTO ire_osoba (idOsoby, druhRoleVRizeni, druhSpravce, nazevOsoby, nazevOsobyObchodni, druhOsoby, druhPravniForma, jmeno, titulPred, titulZa, ic, dic, rc, datumOsobaVeVeciZrusena, datumNarozeni, Id_Udalost) " & _
            " VALUES (?,?,?,?,?,?,?,  ?,?,?,?,?,  ?,?,?,?)"
        Try
            Using con As New OleDbConnection(ConnectionKeeper.ConnString)
                con.Open()
                Using com As New OleDbCommand(sql, con)
                    With com

                        With .Parameters
                            ' Sixteen parameters, in the column order of the INSERT above: seven
                            ' identity and naming fields, five title and number fields, two dates,
                            ' then the event id.
                            .Add(New OleDbParameter("idOsoby", OleDbType.VarChar)).Value = idOsoby
                            .Add(New OleDbParameter("druhRoleVRizeni", OleDbType.VarChar)).Value = druhRoleVRizeni
                            .Add(New OleDbParameter("druhSpravce", OleDbType.VarChar)).Value = druhSpravce
                            .Add(New OleDbParameter("nazevOsoby", OleDbType.VarChar)).Value = nazevOsoby
                            .Add(New OleDbParameter("nazevOsobyObchodni", OleDbType.VarChar)).Value = nazevOsobyObchodni
                            .Add(New OleDbParameter("druhOsoby", OleDbType.VarChar)).Value = druhOsoby
                            .Add(New OleDbParameter("druhPravniForma", OleDbType.VarChar)).Value = druhPravniForma
                            .Add(New OleDbParameter("jmeno", OleDbType.VarChar)).Value = jmeno
                            .Add(New OleDbParameter("titulPred", OleDbType.VarChar)).Value = titulPred
                            .Add(New OleDbParameter("titulZa", OleDbType.VarChar)).Value = titulZa
                            .Add(New OleDbParameter("ic", OleDbType.VarChar)).Value = ic
                            .Add(New OleDbParameter("dic", OleDbType.VarChar)).Value = dic
                            .Add(New OleDbParameter("rc", OleDbType.VarChar)).Value = rc
                            ' Both dates need their Specified flag and a year above 1800. A
                            ' missing element leaves the flag False, and an unset value has Year
                            ' 1; either case gives NULL.
                            .Add(New OleDbParameter("datumOsobaVeVeciZrusena", OleDbType.Date)).Value = IIf(datumOsobaVeVeciZrusenaSpecified And datumOsobaVeVeciZrusena.Year > 1800, datumOsobaVeVeciZrusena, DBNull.Value)
                            .Add(New OleDbParameter("datumNarozeni", OleDbType.Date)).Value = IIf(datumNarozeniSpecified And datumNarozeni.Year > 1800, datumNarozeni, DBNull.Value)
                            .Add(New OleDbParameter("Id_Udalost", OleDbType.Integer)).Value = IdUdalost
                        End With

                        com.ExecuteNonQuery()

                    End With
                End Using

                ' Runs only after the person insert has executed, and on a separate connection
                ' opened inside adresa.UlozSeDoDb while con is still open. No transaction joins
                ' the two inserts, so if the address insert fails the person row stays in
                ' ire_osoba. The address error is then wrapped a second time, e.g. "Nastala chyba
                ' při ukládání Osoby: Nastala chyba při ukládání Adresy: X".
                If Not adresa Is Nothing Then
                    adresa.UlozSeDoDb(spisovaZnacka, IdUdalost)
                End If

                con.Close()
            End Using
        Catch ex As Exception
            UlozSeDoDb = False
            Throw New Exception("Nastala chyba při ukládání Osoby: " & ex.Message, ex)
        End Try
    End Function

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property idOsoby() As String
        Get
            Return Me.idOsobyField
        End Get
        Set(ByVal value As String)
            Me.idOsobyField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhRoleVRizeni() As String
        Get
            Return Me.druhRoleVRizeniField
        End Get
        Set(ByVal value As String)
            Me.druhRoleVRizeniField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhSpravce() As String
        Get
            Return Me.druhSpravceField
        End Get
        Set(ByVal value As String)
            Me.druhSpravceField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property nazevOsoby() As String
        Get
            Return Me.nazevOsobyField
        End Get
        Set(ByVal value As String)
            Me.nazevOsobyField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property nazevOsobyObchodni() As String
        Get
            Return Me.nazevOsobyObchodniField
        End Get
        Set(ByVal value As String)
            Me.nazevOsobyObchodniField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhOsoby() As String
        Get
            Return Me.druhOsobyField
        End Get
        Set(ByVal value As String)
            Me.druhOsobyField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhPravniForma() As String
        Get
            Return Me.druhPravniFormaField
        End Get
        Set(ByVal value As String)
            Me.druhPravniFormaField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property jmeno() As String
        Get
            Return Me.jmenoField
        End Get
        Set(ByVal value As String)
            Me.jmenoField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property titulPred() As String
        Get
            Return Me.titulPredField
        End Get
        Set(ByVal value As String)
            Me.titulPredField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property titulZa() As String
        Get
            Return Me.titulZaField
        End Get
        Set(ByVal value As String)
            Me.titulZaField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property ic() As String
        Get
            Return Me.icField
        End Get
        Set(ByVal value As String)
            Me.icField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property dic() As String
        Get
            Return Me.dicField
        End Get
        Set(ByVal value As String)
            Me.dicField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property rc() As String
        Get
            Return Me.rcField
        End Get
        Set(ByVal value As String)
            Me.rcField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property datumOsobaVeVeciZrusena() As Date
        Get
            Return Me.datumOsobaVeVeciZrusenaField
        End Get
        Set(ByVal value As Date)
            Me.datumOsobaVeVeciZrusenaField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumOsobaVeVeciZrusenaSpecified() As Boolean
        Get
            Return Me.datumOsobaVeVeciZrusenaFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.datumOsobaVeVeciZrusenaFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing when the message had no address element, because XmlSerializer leaves unmatched
    ''' reference members unset; in that case UlozSeDoDb skips the address insert.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property adresa() As adresaComplexType
        Get
            Return Me.adresaField
        End Get
        Set(ByVal value As adresaComplexType)
            Me.adresaField = value
        End Set
    End Property

    ''' <summary>
    ''' Read as xs:date like the residence dates; the save pairs it with datumNarozeniSpecified and
    ''' the year test.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property datumNarozeni() As Date
        Get
            Return Me.datumNarozeniField
        End Get
        Set(ByVal value As Date)
            Me.datumNarozeniField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumNarozeniSpecified() As Boolean
        Get
            Return Me.datumNarozeniFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.datumNarozeniFieldSpecified = value
        End Set
    End Property

End Class

' IMPLEMENTATION OF: IComparer 
Public Class PropertyComparer(Of T)
    Inherits Comparer(Of T)

    ' The Property Descriptor class contains information about a property
    '  In this case, we are using it to store information about the column that the user wants to sort.

    ' Store the column name.
    Private _property As PropertyDescriptor
    ' Store the sort direction.
    Private _direction As ListSortDirection

    ''' <summary>
    ''' Of the descriptor, only its Name is used later; each comparison reads values by reflection
    ''' instead of through the descriptor's GetValue.
    ''' </summary>
    Public Sub New(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection)
        _property = [property]
        _direction = direction
    End Sub

    ' Compare the two values. Ascending - A.CompareTo(B): if A bigger, A after B
    '                         Descending - B.CompareTo(A): if A bigger, A before B
    Public Overrides Function Compare(ByVal xWord As T, ByVal yWord As T) As Int32

        ' Get property values
        Dim xValue As Object = GetPropertyValue(xWord, _property.Name)
        ' Both values are looked up by name on each object's runtime type at every call. Items of
        ' different classes can therefore be sorted together as long as each has a property of
        ' that name, but every comparison pays two reflection lookups.
        Dim yValue As Object = GetPropertyValue(yWord, _property.Name)
        ' Determine sort order
        If _direction = ListSortDirection.Ascending Then
            ' CompareAscending decides the order of nulls, comparable values and the text
            ' fallback; descending reuses it.
            Return CompareAscending(xValue, yValue)
        Else
            ' Descending simply negates the ascending result, so nulls move to the end. Example:
            ' ascending gives -1 for Nothing against a value, so descending gives 1.
            Return CompareDescending(xValue, yValue)
        End If
    End Function

    'Allows to sort a List(Of Some Object) by a property
    'Instead of doing a special sort function for all different Lists

    Public Overloads Function GetHashCode(ByVal obj As T) As Integer
        ' An Overloads method taking a T: it returns the hash of the argument, does not override
        ' Object.GetHashCode, and is not used by Compare.
        Return obj.GetHashCode()
    End Function

    ' Compare values ascending
    ' return -1 if xValue smaller than yValue
    '         0 if xValue equals yValue
    '         1 if xValue bigger than yValue
    Private Function CompareAscending(ByVal xValue As Object, ByVal yValue As Object) As Int32
        ' If values implement IComparable
        If TypeOf xValue Is IComparable Then
            ' Taken whenever x implements IComparable, and y is passed unchanged.
            ' String.CompareTo(Nothing) returns 1, which keeps Nothing first in ascending order. A
            ' y of a different type can make CompareTo throw; for example Int32.CompareTo rejects
            ' a non-Int32 argument.
            Return CType(xValue, IComparable).CompareTo(yValue)
        Else
            ' Reached when x is Nothing (TypeOf Nothing Is IComparable is False) or when x is set
            ' but not comparable. Or and And here do not short-circuit, which is harmless because
            ' every operand is a plain Is Nothing test.
            If xValue Is Nothing Or yValue Is Nothing Then
                If xValue Is Nothing And Not yValue Is Nothing Then
                    ' Nothing sorts before any value in ascending order: x Nothing with y set
                    ' gives -1.
                    Return -1
                ElseIf xValue Is Nothing And yValue Is Nothing Then
                    ' Two missing values count as equal, so their relative order depends on the
                    ' sort algorithm.
                    Return 0
                Else
                    ' Reached when x is set but not IComparable and y is Nothing, mirroring the -1
                    ' case.
                    Return 1
                End If
            Else
                ' Values don't implement IComparable but have equals 
                ' Not comparable values
                If xValue.Equals(yValue) Then
                    ' Objects that are Equals give 0. Otherwise the code falls back to comparing
                    ' ToString text, so for two objects whose text is "10" and "9", "10" sorts
                    ' first because the comparison is by text, not by number.
                    Return 0
                End If
                ' Values don't have equals or implement IComparable 
                ' compare based on the string comparision
                Return xValue.ToString().CompareTo(yValue.ToString())
            End If
        End If
    End Function

    ' Compare the values in descending order
    Private Function CompareDescending(ByVal xValue As Object, ByVal yValue As Object) As Int32
        ' Return the ascending result multiplied by -1
        Return CompareAscending(xValue, yValue) * -1
    End Function

    ' Get property value 
    Private Function GetPropertyValue(ByVal value As T, ByVal [property] As String) As Object
        ' Type.GetProperty returns Nothing when the name does not exist on the runtime type, and a
        ' Nothing item has no GetType. Either case raises NullReferenceException here, and List(Of
        ' T).Sort reports comparer exceptions as InvalidOperationException.
        Return value.GetType().GetProperty([property]).GetValue(value, Nothing)
    End Function
End Class
