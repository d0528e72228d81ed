' Builds a read-only address record from the kdf_adresa table, either by loading it by id or from
' values the caller already has, and links the address to external subject numbers in heg_adresa.
' The first loading constructor joins the address to its binding row and then uses that binding id
' to load the contact persons. The debtor-address constructor reads the address alone and loads no
' contact persons. The country name comes from a separate lookup only for addresses typed "Z". The
' two heg_adresa methods work on the same (id_adresa, adresa_ext) pair: the first writes the row,
' the second fills in its binding id.
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' The three GUID constants fix the COM class, interface and event identities that COM clients bind
''' to, so changing them breaks existing registrations.
''' </summary>
<ComClass(Adresa.ClassId, Adresa.InterfaceId, Adresa.EventsId)>
Public Class Adresa

    Public Const ClassId As String = "79260e92-6dad-4ecb-a281-293f68f09ff2"
    Public Const InterfaceId As String = "f2490c87-a620-46cf-8c2b-58249c141bf7"
    Public Const EventsId As String = "3fbb29d4-226e-4dd4-9ad4-1d59419a44ee"

    ''' <summary>
    ''' Set from the a.adresa column, so after loading it equals the requested id when a row is
    ''' found and stays 0 when none is.
    ''' </summary>
    Private _IdAdresa As Integer = 0
    Private _Ulice As String = ""
    Private _PSC As String = ""
    Private _PObox As String = ""
    Private _Misto As String = ""
    Private _Zeme As String = ""
    Private _CisloOrientacni As String = ""
    Private _CisloDomovni As String = ""
    ''' <summary>
    ''' Only the value constructor sets this; the loading constructors read typ_adresy just to
    ''' choose the country, so here it stays 0.
    ''' </summary>
    Private _TypAdresy As Short = 0
    ''' <summary>
    ''' Id of the kdf_adresa_vazba row, used as the key when loading contact persons and stored
    ''' externally by NastavitCisloAdresaVazbaHeg.
    ''' </summary>
    Private _AdresaVazba As Integer = 0
    Private _KontaktniOsoby As New List(Of KontaktniOsoba)
    Private _Okres As String
    Private _CastObce As String
    Private _ZnakCisDom As String
    Private _DodaciPosta As String
    Private _ModAdresy As EModAdresy = EModAdresy.Nedefinováno

    ''' <summary>
    ''' Loads an address with its binding and contact persons in two queries over one connection; if
    ''' no row matches, every field keeps its initial default and the contact list is queried with
    ''' binding id 0.
    ''' </summary>
    Friend Sub New(ByVal vId As Integer)
        Dim sSQL As String
        sSQL = "SELECT ulice, psc, po_box, obec, typ_adresy, ciso, cisdom, v.id_adresa_vazba,  a.adresa"
        sSQL = sSQL & ", znakdc, nazco, dodaci_posta, naz_okr, adr_typ"
        sSQL = sSQL & " FROM  kdf_adresa a JOIN kdf_adresa_vazba v ON (a.adresa = v.adresa)"
        sSQL = sSQL & " WHERE a.adresa=" & vId
        Using P As New OleDbConnection(ConnectionKeeper.ConnString)
            P.Open()
            Using C As New OleDbCommand(sSQL, P)
                Using R As OleDbDataReader = C.ExecuteReader()
                    With R
                        ' When the join returns several binding rows, each overwrites the fields,
                        ' so the last row read wins, including the binding id used for contact
                        ' persons.
                        Do While .Read
                            Me._Ulice = Trim(DbVal.ToStr(R(0)))
                            Me._PSC = DbVal.ToStr(R(1))
                            Me._PObox = DbVal.ToStr(R(2))
                            Me._Misto = Trim(DbVal.ToStr(R(3)))
                            ' Only type "Z" looks up a country name, which costs one more
                            ' connection per address; any other type, or an empty one, is recorded
                            ' as the Czech Republic.
                            If Trim(DbVal.ToStr(R(4))) = "Z" Then
                                Me._Zeme = DejNazevZemeCesky(vId)

                            Else
                                Me._Zeme = "Česká republika"
                            End If

                            _CisloOrientacni = Trim(DbVal.ToStr(R(5)))
                            ' A stored "0" means no number, so it is shown as empty.
                            If _CisloOrientacni = "0" Then _CisloOrientacni = ""
                            _CisloDomovni = Trim(DbVal.ToStr(R(6)))
                            If _CisloDomovni = "0" Then _CisloDomovni = ""
                            _AdresaVazba = DbVal.ToInt(R(7))
                            _IdAdresa = DbVal.ToInt(R(8))
                            _ZnakCisDom = DbVal.ToStr(R(9))
                            ' An empty number kind defaults to "P".
                            If _ZnakCisDom = "" Then _ZnakCisDom = "P"
                            _CastObce = DbVal.ToStr(R(10))
                            _DodaciPosta = DbVal.ToStr(R(11))
                            _Okres = DbVal.ToStr(R(12))
                            ' The integer is converted implicitly to the enum; a value outside 0
                            ' to 2 is kept as a bare number.
                            _ModAdresy = DbVal.ToInt(R(13))
                        Loop

                    End With
                End Using
                ' The command is reused only after the first reader's Using block has closed it,
                ' since the connection keeps one open reader at a time.
                C.CommandText = "SELECT  o.id_kont_osoba, id_adresa_vazba, jmeno, prijmeni, titul, funkce, tel_zamestnani, tel_domu, tel_mobil, fax, mail_adresa"
                C.CommandText &= " FROM kdf_kont_osoba o "
                C.CommandText &= " WHERE id_adresa_vazba = " & _AdresaVazba
                Using R2 As OleDbDataReader = C.ExecuteReader()
                    With R2
                        Do While .Read()
                            _KontaktniOsoby.Add(New KontaktniOsoba(DbVal.ToInt(R2(0)),
                                                                   DbVal.ToInt(R2(1)),
                                                                   DbVal.ToStr(R2(2)),
                                                                   DbVal.ToStr(R2(3)),
                                                                   DbVal.ToStr(R2(4)),
                                                                   DbVal.ToStr(R2(5)),
                                                                   DbVal.ToStr(R2(6)),
                                                                   DbVal.ToStr(R2(7)),
                                                                   DbVal.ToStr(R2(8)),
                                                                   DbVal.ToStr(R2(9)),
                                                                   DbVal.ToStr(R2(10))))
                        Loop
                    End With
                End Using

            End Using
            P.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Loads a debtor address by id from kdf_adresa alone, without the binding table, and leaves
    ''' the contact list empty.
    ''' </summary>
    Friend Sub New(ByVal vId As Integer, ByVal JeAdresaDluznika As Boolean)
        Dim sSQL As String
        ' The constant 0 columns keep the same column positions as the other query, so the reading
        ' code matches and AdresaVazba becomes 0 and ModAdresy Nedefinováno.
        sSQL = "SELECT ulice, psc, po_box, obec, typ_adresy, ciso, cisdom, 0, a.adresa"
        sSQL = sSQL & ", znakdc, nazco, dodaci_posta, naz_okr, 0"
        sSQL = sSQL & " FROM  kdf_adresa a "
        sSQL = sSQL & " WHERE a.adresa=" & vId
        Using P As New OleDbConnection(ConnectionKeeper.ConnString)
            P.Open()
            Using C As New OleDbCommand(sSQL, P)
                Using R As OleDbDataReader = C.ExecuteReader()
                    With R
                        Do While .Read
                            Me._Ulice = Trim(DbVal.ToStr(R(0)))
                            Me._PSC = DbVal.ToStr(R(1))
                            Me._PObox = DbVal.ToStr(R(2))
                            Me._Misto = Trim(DbVal.ToStr(R(3)))
                            If Trim(DbVal.ToStr(R(4))) = "Z" Then
                                Me._Zeme = DejNazevZemeCesky(vId)

                            Else
                                Me._Zeme = "Česká republika"
                            End If
                            _CisloOrientacni = Trim(DbVal.ToStr(R(5)))
                            If _CisloOrientacni = "0" Then _CisloOrientacni = ""
                            _CisloDomovni = Trim(DbVal.ToStr(R(6)))
                            If _CisloDomovni = "0" Then _CisloDomovni = ""
                            _AdresaVazba = DbVal.ToInt(R(7))
                            _IdAdresa = DbVal.ToInt(R(8))
                            _ZnakCisDom = DbVal.ToStr(R(9))
                            If _ZnakCisDom = "" Then _ZnakCisDom = "P"
                            _CastObce = DbVal.ToStr(R(10))
                            _DodaciPosta = DbVal.ToStr(R(11))
                            _Okres = DbVal.ToStr(R(12))
                            _ModAdresy = DbVal.ToInt(R(13))
                        Loop
                    End With
                End Using

            End Using
            P.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Takes every value exactly as given: the "0" blanking, the "P" default and the country lookup
    ''' of the loading constructors are not applied.
    ''' </summary>
    Friend Sub New(ByVal IdAdresa As Integer,
                  ByVal Ulice As String,
                  ByVal PSC As String,
                  ByVal PObox As String,
                  ByVal Misto As String,
                  ByVal Zeme As String,
                  ByVal CisloOrientacni As String,
                  ByVal CisloPopisne As String,
                  ByVal TypAdresy As Short,
                  ByVal AdresaVazba As Integer,
                  ByVal KontaktniOsoby As List(Of KontaktniOsoba),
                  Okres As String,
                  ByVal CastObce As String,
                  ByVal ZnakCisDom As String,
                  ByVal DodaciPosta As String,
                  ByVal ModAdresy As EModAdresy
                   )
        Me._IdAdresa = IdAdresa
        Me._Ulice = Ulice
        Me._PSC = PSC
        Me._PObox = PObox
        Me._Misto = Misto
        Me._Zeme = Zeme
        Me._CisloOrientacni = CisloOrientacni
        Me._CisloDomovni = CisloPopisne
        Me._TypAdresy = TypAdresy
        Me._AdresaVazba = AdresaVazba
        ' The caller's list instance is kept, not copied, so later changes by either side are seen
        ' by both.
        Me._KontaktniOsoby = KontaktniOsoby
        Me._Okres = Okres
        Me._CastObce = CastObce
        Me._ZnakCisDom = ZnakCisDom
        Me._DodaciPosta = DodaciPosta
        Me._ModAdresy = ModAdresy
    End Sub

    Public ReadOnly Property IdAdresa As Integer
        Get
            Return _IdAdresa
        End Get
    End Property
    Public ReadOnly Property Ulice As String
        Get
            Return _Ulice
        End Get
    End Property

    Public ReadOnly Property PSC As String
        Get
            Return _PSC
        End Get
    End Property

    Public ReadOnly Property PObox As String
        Get
            Return _PObox
        End Get
    End Property

    Public ReadOnly Property Misto As String
        Get
            Return _Misto
        End Get
    End Property

    Public ReadOnly Property CisloOrientacni As String
        Get
            Return _CisloOrientacni
        End Get
    End Property

    Public ReadOnly Property CisloDomovni As String
        Get
            Return _CisloDomovni
        End Get
    End Property

    Public ReadOnly Property TypAdresy As Short
        Get
            Return _TypAdresy
        End Get
    End Property

    Public ReadOnly Property Zeme() As String
        Get
            Return _Zeme
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list, so callers can add or remove contact persons on this object.
    ''' </summary>
    Public ReadOnly Property KontaktniOsoby() As List(Of KontaktniOsoba)
        Get
            Return _KontaktniOsoby
        End Get
    End Property

    Public ReadOnly Property Okres() As String
        Get
            Return _Okres
        End Get
    End Property

    Public ReadOnly Property CastObce() As String
        Get
            Return _CastObce
        End Get
    End Property

    Public ReadOnly Property ZnakCisDom() As String
        Get
            Return _ZnakCisDom
        End Get
    End Property

    Public ReadOnly Property DodaciPosta() As String
        Get
            Return _DodaciPosta
        End Get
    End Property

    Public ReadOnly Property ModAdresy() As EModAdresy
        Get
            Return _ModAdresy
        End Get
    End Property

    ''' <summary>
    ''' Returns the Czech country name for the address, or an empty string on any failure.
    ''' </summary>
    Private Function DejNazevZemeCesky(IdAdresa As Integer) As String
        Dim vysledek As String = ""
        Dim sSQL As String = "SELECT nazev_statu_cesky FROM kdf_adresa2 WHERE adresa = " & IdAdresa

        Try
            Using P As New OleDbConnection(ConnectionKeeper.ConnString)
                P.Open()
                Using C As New OleDbCommand(sSQL, P)
                    ' With no matching row ExecuteScalar returns Nothing, ToString then throws,
                    ' and the Catch turns that into an empty string; a database NULL also yields
                    ' an empty string.
                    vysledek = C.ExecuteScalar().ToString()
                End Using
                P.Close()
            End Using
        Catch ex As Exception
            vysledek = ""
        End Try
        Return vysledek
    End Function

    ''' <summary>
    ''' Returns True only when both the delete and the insert ran without an exception.
    ''' </summary>
    Friend Function NastavitCisloSubjektuHeg(ByVal cisloSubjektu As Integer) As Boolean
        Dim vysledek As Boolean = False
        ' Deleting every row for the pair first means the insert leaves exactly one row for it.
        ' The two steps run outside a transaction, so a failed insert leaves the pair with no row.
        Dim sSQL As String = "DELETE heg_adresa WHERE id_adresa = ? AND adresa_ext = ?"
        Try
            Using P As New OleDbConnection(ConnectionKeeper.ConnString)
                P.Open()
                Using C As New OleDbCommand(sSQL, P)
                    C.Parameters.Add(New OleDbParameter("id_adresa", OleDbType.Integer)).Value = Me.IdAdresa
                    C.Parameters.Add(New OleDbParameter("adresa_ext", OleDbType.Integer)).Value = cisloSubjektu
                    C.ExecuteNonQuery()

                    ' The two positional parameters stay on the command and feed the insert's
                    ' placeholders in the same order.
                    C.CommandText = "INSERT INTO heg_adresa (id_adresa, adresa_ext) VALUES (?,?)"
                    C.ExecuteNonQuery()
                    vysledek = True
                End Using
                P.Close()
            End Using
        Catch ex As Exception
            vysledek = False
        End Try

        Return vysledek
    End Function

    ''' <summary>
    ''' Updates the row written by NastavitCisloSubjektuHeg, so that method must run first for the
    ''' same pair.
    ''' </summary>
    Friend Function NastavitCisloAdresaVazbaHeg(AdresaVazba As Integer, AdresaHeg As Integer) As Boolean
        Dim vysledek As Boolean = False
        ' OleDb parameters are positional, so the Add calls below must follow the order of the
        ' question marks.
        Dim sSQL As String = "UPDATE heg_adresa SET adresa_vazba_ext=? WHERE id_adresa = ? AND adresa_ext = ?"
        Try
            Using P As New OleDbConnection(ConnectionKeeper.ConnString)
                P.Open()
                Using C As New OleDbCommand(sSQL, P)

                    C.Parameters.Add(New OleDbParameter("adresa_vazba_ext", OleDbType.Integer)).Value = AdresaVazba
                    C.Parameters.Add(New OleDbParameter("id_adresa", OleDbType.Integer)).Value = Me.IdAdresa
                    C.Parameters.Add(New OleDbParameter("adresa_ext", OleDbType.Integer)).Value = AdresaHeg
                    C.ExecuteNonQuery()
                    ' True means only that no exception was raised; it is also returned when no
                    ' row matched.
                    vysledek = True
                End Using
                P.Close()
            End Using
        Catch ex As Exception
            vysledek = False
        End Try

        Return vysledek
    End Function

    Public Enum EModAdresy
        ''' <summary>
        ''' Takes the value 0, which is also what the debtor-address constructor yields.
        ''' </summary>
        Nedefinováno
        Sídlo = 1
        Místo_podnikání = 2
    End Enum


End Class
