' Represents one economic subject row from kdf_ekosub, together with its person, main address,
' country and insolvency-state columns, and checks that subject against the ISIR insolvency
' register. Instances are filled either by NaplnSeDleId (through the id constructor or DejEksub)
' or by the Friend constructor from values already read elsewhere. Bank accounts, addresses and
' contact persons are cached in private lists, loaded eagerly by NaplnSeDleId or lazily by their
' properties. OveritVIsir calls the web service, keeps the raw reply and passes it to the
' processing routine, which writes the found state to the database, mirrors it to a watched
' subject and logs events. The instance update methods key their rows on Id, so Id must be loaded
' first.
Imports Syvafen.Fenix.SpolecneKlient
Imports Microsoft.VisualBasic.Strings
Imports System.Data.OleDb

''' <summary>
''' Exposes the class to COM under the three GUIDs repeated in the constants below; the attribute
''' and the constants must stay identical, and changing either changes the COM identity that
''' existing clients bind to.
''' </summary>
<Microsoft.VisualBasic.ComClass("bba6008d-063f-4efd-91e8-2e761c9b0f7d", "3f53732d-76f9-461f-82b2-b1857a80321a", "acac023d-3a28-4e3d-bf7a-30cf73b21791")> _
 Public Class EksubFx

    Public Const ClassId As String = "bba6008d-063f-4efd-91e8-2e761c9b0f7d"
    Public Const InterfaceId As String = "3f53732d-76f9-461f-82b2-b1857a80321a"
    Public Const EventsId As String = "acac023d-3a28-4e3d-bf7a-30cf73b21791"

#Region "Enum"
    ''' <summary>
    ''' In each filter enum, the value 0 stands for "no restriction", so a zero or default value
    ''' means all subjects pass.
    ''' </summary>
    Public Enum EFiltrTypOsoby
        _Všechny = 0
        Fyzické = 1
        Právnické = 2
    End Enum

    Public Enum EFiltrStav
        _Všechny = 0
        Aktivní = 1
        Neaktivní = 2
    End Enum

    Public Enum EFiltrPlatceDPH
        _Všichni = 0
        Plátce = 1
        Neplátce = 2
    End Enum

    Public Enum ENespolehlivyPlatce
        NE = 0
        ANO = 1
        Nenalezen = 2
        Neověřeno = 3
    End Enum

    Public Enum ENespolehlivyPlatceFiltr
        ''' <summary>
        ''' The filter variant adds -1 as "all" so that 0 can keep its meaning NE from
        ''' ENespolehlivyPlatce; the remaining values are numerically equal to that enum, which lets
        ''' one be cast to the other.
        ''' </summary>
        _Všichni_ = -1
        NE = 0
        ANO = 1
        Nenalezen = 2
        Neověřeno = 3
    End Enum

#End Region

#Region "Property"

    ''' <summary>
    ''' Backing fields for the insolvency state: the numeric state id, its text from
    ''' ire_stav_konkursu, and the date it was last set.
    ''' </summary>
    Private _StavKonkursu As Integer
    Private _StavKonkursuStr As String
    Private _StavKonkursuOd As Date
    ''' <summary>
    ''' Lazily loaded child lists; Nothing means "not loaded yet", and the properties below fill
    ''' them on first access.
    ''' </summary>
    Private _BankovniSpojeni As List(Of BankovniUcet)
    Private _Adresy As List(Of Adresa)
    Private _KontaktniOsoby As List(Of KontaktniOsoba) = Nothing
    ''' <summary>
    ''' Raw reply of the last ISIR web-service call; reset to Nothing at the start of each
    ''' OveritVIsir, so it never carries data from an earlier check.
    ''' </summary>
    Private _lastIsirData As WsIsir2.isirWsCuzkData() = Nothing
    Private _pocetRekurzi As Integer = 0

#End Region

    ''' <summary>
    ''' Creates an empty subject with Id 0, type "P" and blank strings, so the string properties are
    ''' not Nothing when read.
    ''' </summary>
    Public Sub New()
        Id = 0
        CisloSubjektuHeg = 0
        EvidCis = 0
        Nazev = ""
        DoplnujiciNazev = ""
        Zkratka = ""
        Ico = ""
        Dic = ""
        TypOsoby = "P"
        PlatceDph = False
        Telefon = ""
        Fax = ""
        Www = ""
        Email = ""
        Neaktivni = False
        Poznamka = ""
        Ulice = ""
        Psc = ""
        PObox = ""
        Misto = ""
        Zeme = ""
        ZemeCesky = ""
        Jmeno = ""
        Prijmeni = ""
        TitulPred = ""
        TitulZa = ""
        DatumNarozeni = Nothing
        DicEu = ""

    End Sub

    ''' <summary>
    ''' Builds a subject from values already read by the caller, without touching the database.
    ''' Address fields (Ulice, Psc, Misto, house numbers, Okres and the like) have no parameter, so
    ''' they keep the empty defaults set first.
    ''' </summary>
    Friend Sub New(ByVal pId As Integer, _
                ByVal pCisloSubjektuHeg As Integer, _
                ByVal pEvidCis As Integer, _
                ByVal pNazev As String, _
                ByVal pDoplnujiciNazev As String, _
                ByVal pZkratka As String, _
                ByVal pIco As String, _
                ByVal pDic As String, _
                ByVal pTypOsoby As String, _
                ByVal pPlatceDph As Boolean, _
                ByVal pTelefon As String, _
                ByVal pFax As String, _
                ByVal pWww As String, _
                ByVal pEmail As String, _
                ByVal pNeaktivni As Boolean, _
                ByVal pPoznamka As String, _
                ByVal pZeme As String, _
                ByVal pZemeCesky As String, _
                ByVal pInsolvencniRestrik As Integer, _
                ByVal pRozhodneDatum As Date, _
                ByVal pIdDs As String, _
                ByVal pPrijmeni As String, _
                ByVal pJmeno As String, _
                ByVal pTitulPred As String, _
                ByVal pTitulZa As String, _
                ByVal pDatumNarozeni As Date, _
                ByVal pStavKonkursuStr As String)
        ' Defaults are assigned first so that members not covered by a parameter still hold a
        ' defined value.
        Id = 0
        CisloSubjektuHeg = 0
        EvidCis = 0
        Nazev = ""
        DoplnujiciNazev = ""
        Zkratka = ""
        Ico = ""
        Dic = ""
        TypOsoby = "P"
        PlatceDph = False
        Telefon = ""
        Fax = ""
        Www = ""
        Email = ""
        Neaktivni = False
        Poznamka = ""
        Ulice = ""
        Psc = ""
        PObox = ""
        Misto = ""
        Zeme = ""
        ZemeCesky = ""
        Jmeno = ""
        Prijmeni = ""
        TitulPred = ""
        TitulZa = ""
        DatumNarozeni = Nothing
        DicEu = ""

        Id = pId
        CisloSubjektuHeg = pCisloSubjektuHeg
        EvidCis = pEvidCis
        Nazev = pNazev
        DoplnujiciNazev = pDoplnujiciNazev
        Zkratka = pZkratka
        Ico = pIco
        Dic = pDic
        TypOsoby = pTypOsoby
        PlatceDph = pPlatceDph
        Telefon = pTelefon
        Fax = pFax
        Www = pWww
        Email = pEmail
        Neaktivni = pNeaktivni
        Poznamka = pPoznamka
        Zeme = pZeme
        ZemeCesky = pZemeCesky
        ' The insolvency values go straight to the backing fields; StavKonkursuStr has no setter,
        ' so this constructor and NaplnSeDleId are the only places that set it.
        _StavKonkursu = pInsolvencniRestrik
        _StavKonkursuOd = pRozhodneDatum
        IdDS = pIdDs
        Prijmeni = pPrijmeni
        Jmeno = pJmeno
        TitulPred = pTitulPred
        TitulZa = pTitulZa
        DatumNarozeni = pDatumNarozeni
        _StavKonkursuStr = pStavKonkursuStr

    End Sub

    ''' <summary>
    ''' Creates the defaults and then loads the row from the database. When idJeExterniCisloSubjektu
    ''' is True, vId is matched against cislo_subjektu_ext instead of ek_sub. If no row matches, Id
    ''' stays 0.
    ''' </summary>
    Public Sub New(ByVal vId As Integer, Optional ByVal idJeExterniCisloSubjektu As Boolean = False)
        Id = 0
        CisloSubjektuHeg = 0
        EvidCis = 0
        Nazev = ""
        DoplnujiciNazev = ""
        Zkratka = ""
        Ico = ""
        Dic = ""
        TypOsoby = "P"
        PlatceDph = False
        Telefon = ""
        Fax = ""
        Www = ""
        Email = ""
        Neaktivni = False
        Poznamka = ""
        Ulice = ""
        Psc = ""
        PObox = ""
        Misto = ""
        Zeme = ""
        ZemeCesky = ""
        Jmeno = ""
        Prijmeni = ""
        TitulPred = ""
        TitulZa = ""
        DatumNarozeni = Nothing
        DicEu = ""

        NaplnSeDleId(vId, idJeExterniCisloSubjektu)

    End Sub

    Public Property Id() As Integer
    Public Property CisloSubjektuHeg() As Integer
    Public Property EvidCis() As Integer
    Public Property Nazev() As String
    Public Property DoplnujiciNazev() As String
    Public Property Zkratka() As String
    Public Property Ico() As String
    ''' <summary>
    ''' Splits the one Ico value by length: a value of up to 8 characters is treated as an IČO, and
    ''' a longer one as a birth number. For example "12345678" goes here and RcProIsir gets "",
    ''' while a 10-character value goes only to RcProIsir.
    ''' </summary>
    Public ReadOnly Property IcoProIsir() As String
        Get
            Return IIf(Ico.Length <= 8, Ico, "").ToString()
        End Get
    End Property
    Public ReadOnly Property RcProIsir() As String
        Get
            Return IIf(Ico.Length > 8, Ico, "").ToString()
        End Get
    End Property

    Public Property Dic() As String
    Public Property TypOsoby() As String
    Public ReadOnly Property TypOsobyStr() As String
        Get
            ' Only "F" yields the natural-person text; any other code, including the default "P",
            ' yields the legal-person text.
            Return If(TypOsoby = "F", "Fyzická", "Právnická")
        End Get
    End Property
    Public Property PlatceDph() As Boolean
    Public ReadOnly Property PlatceDphStr() As String
        Get
            Return If(PlatceDph, "Ano", "Ne")
        End Get
    End Property
    Public Property Telefon() As String
    Public Property Fax() As String
    Public Property Www() As String
    Public Property Email() As String
    Public Property Neaktivni() As Boolean
    Public Property Poznamka() As String
    Public Property Ulice() As String
    Public Property Psc() As String
    Public Property PObox() As String
    Public Property Misto() As String
    Public Property Zeme() As String
    Public Property ZemeCesky() As String
    Public Property StavKonkursu() As Integer
        Get
            Return _StavKonkursu
        End Get
        Set(ByVal value As Integer)
            _StavKonkursu = value
        End Set
    End Property
    Public ReadOnly Property StavKonkursuStr() As String
        Get
            Return _StavKonkursuStr
        End Get
    End Property
    Public Property StavKonkursuOd() As Date
        Get
            Return _StavKonkursuOd
        End Get
        Set(ByVal value As Date)
            _StavKonkursuOd = value
        End Set
    End Property
    Public ReadOnly Property StavKonkursuOdStr() As String
        Get
            ' The date 1/1/1753 is treated as "no date" and shown as an empty string; any other
            ' value is formatted with two-digit day, month, hour and minute.
            Return IIf(_StavKonkursuOd <> #1/1/1753#, _StavKonkursuOd.ToString("dd.MM.yyyy HH:mm"), "").ToString()

        End Get
    End Property
    Public Property CisloOrientacni() As String
    Public Property CisloPopisne() As String
    Public Property IdDS() As String
    Public ReadOnly Property BankovniSpojeni() As List(Of BankovniUcet)
        Get
            ' The first access opens its own connection and caches the result, so later reads
            ' return the same list even if the database changes. NaplnSeDleId fills the cache in
            ' advance.
            If _BankovniSpojeni Is Nothing Then
                Using LocalConnection As New OleDbConnection(ConnectionKeeper.ConnString)
                    LocalConnection.Open()
                    Using cmd As OleDbCommand = New OleDbCommand("", LocalConnection)
                        _BankovniSpojeni = DejBankovniSpojeni(cmd)
                    End Using
                End Using
            End If
            Return _BankovniSpojeni
        End Get
    End Property
    Public ReadOnly Property Adresy() As List(Of Adresa)
        Get
            If _Adresy Is Nothing Then
                Using LocalConnection As New OleDbConnection(ConnectionKeeper.ConnString)
                    LocalConnection.Open()
                    Using cmd As OleDbCommand = New OleDbCommand("", LocalConnection)
                        _Adresy = DejAdresy(cmd)
                    End Using
                End Using
            End If
            Return _Adresy
        End Get
    End Property
    Public ReadOnly Property KontaktniOsoby() As List(Of KontaktniOsoba)
        Get
            If _KontaktniOsoby Is Nothing Then
                Using LocalConnection As New OleDbConnection(ConnectionKeeper.ConnString)
                    LocalConnection.Open()
                    Using cmd As OleDbCommand = New OleDbCommand("", LocalConnection)
                        _KontaktniOsoby = DejKontaktniOsoby(cmd)
                    End Using
                End Using
            End If
            Return _KontaktniOsoby
        End Get
    End Property

    Public Property Okres() As String
    Public Property CastObce() As String
    Public Property ZnakCisDom() As String
    Public Property DodaciPosta() As String
    Public Property Jmeno() As String
    Public Property Prijmeni() As String
    Public Property TitulPred() As String
    Public Property TitulZa() As String
    Public Property DatumNarozeni() As Date
    Public Property DicEu() As String

    ''' <summary>
    ''' Wraps StavKonkursuOd in a Nullable, so HasValue is true whenever it is read.
    ''' </summary>
    Public ReadOnly Property DatumOvereni() As Nullable(Of Date)
        Get
            Return StavKonkursuOd
        End Get
    End Property
    Public ReadOnly Property DatumOvereniStr() As String
        Get
            ' Uses a shorter pattern than StavKonkursuOdStr, with no leading zeros in day, month
            ' or hour, and it does not treat the 1/1/1753 value specially.
            Return If(DatumOvereni.HasValue, DatumOvereni.Value.ToString("d.M.yyyy H:mm"), Nothing)
        End Get
    End Property
    Public ReadOnly Property LastIsirData() As WsIsir2.isirWsCuzkData()
        Get
            Return _lastIsirData
        End Get
    End Property

    Public Function DejPosledniDatumOvereni() As Date
        ' Because DatumOvereni always has a value, both branches give StavKonkursuOd.
        Return If(DatumOvereni.HasValue, DatumOvereni.Value, StavKonkursuOd)
    End Function

    ''' <summary>
    ''' Returns Nothing instead of an empty object when the load found no row, which is detected by
    ''' Id still being 0 after the constructor.
    ''' </summary>
    Public Shared Function DejEksub(ByVal idEksub As Integer) As EksubFx
        Dim e As EksubFx = New EksubFx(idEksub)
        If e IsNot Nothing AndAlso e.Id = 0 Then
            e = Nothing
        End If

        Return e
    End Function
    Public Sub NaplnSeDleId(ByVal vId As Integer, Optional ByVal idJeExterniCisloSubjektu As Boolean = False)

        ' The first half of the UNION returns subjects that have an address link with adr_typ = 1,
        ' joined to that address. The second half returns subjects without such a link and fills
        ' the address columns with NULL. Both halves must keep the same column count and order,
        ' because the reader below reads columns by position (0 to 35).
        Dim sql As String = "SELECT e.ek_sub,cislo_subjektu_ext,evid_cis,naz_org,naz_org2r,ico, " & EksubFxList.GetDicEu() & " AS dic, typ_os, pldph"
        sql += ",telefon, fax, internet_strana, internet_adresa, e.stav, poznamka, ulice, psc, po_box, obec, z.nazev"
        sql += ",insolvencni_rejstrik_stav, insolvencni_rejstrik_datum, ciso, cisdom, id_ds"
        sql += ", a.naz_okr, a.nazco, a.znakdc, a.dodaci_posta"
        sql += ", fo.prijmeni, fo.jmeno, fo.titul_pred, fo.titul_za, fo.dat_nar, e.dic_eu, sk.stav_konkursu"
        sql += " FROM kdf_ekosub e "
        sql += " LEFT JOIN kdf_ekosub_pfo fo ON (e.ek_sub = fo.ek_sub)"
        sql += " LEFT JOIN kdf_adresa_vazba v ON (e.ek_sub = v.ek_sub)"
        sql += " LEFT JOIN kdf_adresa a ON (v.adresa = a.adresa) LEFT JOIN ban_zeme z ON (e.id_zeme = z.id_zeme)"
        sql += " LEFT JOIN ire_stav_konkursu sk ON (e.insolvencni_rejstrik_stav = sk.id_stav_konkursu)"
        sql += " WHERE adr_typ = 1"
        ' Picks the key column by the flag and appends the integer directly; with the flag False
        ' the filter is e.ek_sub = vId.
        sql += " AND " & IIf(idJeExterniCisloSubjektu = False, "e.ek_sub", "cislo_subjektu_ext").ToString() & "=" & vId
        'únia
        sql += " UNION"
        sql += " SELECT e.ek_sub,cislo_subjektu_ext,evid_cis,naz_org,naz_org2r,ico, " & EksubFxList.GetDicEu() & " AS dic, typ_os, pldph"
        sql += ",telefon, fax, internet_strana, internet_adresa, e.stav, poznamka, NULL, NULL, NULL, NULL, z.nazev"
        sql += ",insolvencni_rejstrik_stav, insolvencni_rejstrik_datum, NULL, NULL, id_ds"
        sql += ", NULL, NULL, NULL, NULL"
        sql += ", fo.prijmeni, fo.jmeno, fo.titul_pred, fo.titul_za, fo.dat_nar, e.dic_eu, sk.stav_konkursu"
        sql += " FROM kdf_ekosub e "
        sql += " LEFT JOIN kdf_ekosub_pfo fo ON (e.ek_sub = fo.ek_sub)"
        sql += " LEFT JOIN ban_zeme z ON (e.id_zeme = z.id_zeme)"
        sql += " LEFT JOIN ire_stav_konkursu sk ON (e.insolvencni_rejstrik_stav = sk.id_stav_konkursu)"
        sql += " WHERE e.ek_sub NOT IN (SELECT ek_sub FROM kdf_adresa_vazba WHERE adr_typ = 1)"
        sql += " AND " & IIf(idJeExterniCisloSubjektu = False, "e.ek_sub", "cislo_subjektu_ext").ToString() & "=" & vId
        sql += " ORDER BY naz_org"


        Using LocalConnection As New OleDbConnection(ConnectionKeeper.ConnString)
            LocalConnection.Open()
            Using cmd As OleDbCommand = New OleDbCommand(sql, LocalConnection)
                Using data As OleDbDataReader = cmd.ExecuteReader()
                    With data
                        ' Every row overwrites all properties, so if a subject has several adr_typ
                        ' = 1 links, the last row in naz_org order wins.
                        While .Read()
                            Id = DbVal.ToInt(.Item(0))
                            CisloSubjektuHeg = DbVal.ToInt(.Item(1))
                            EvidCis = DbVal.ToInt(.Item(2))
                            Nazev = DbVal.ToStr(.Item(3))
                            DoplnujiciNazev = DbVal.ToStr(.Item(4))
                            Zkratka = ""
                            Ico = Trim(DbVal.ToStr(.Item(5)))
                            Dic = Trim(DbVal.ToStr(.Item(6)))
                            TypOsoby = DbVal.ToStr(.Item(7))
                            ' The VAT payer flag is stored as a text code, and only "A" counts as
                            ' a payer.
                            PlatceDph = (.Item(8).ToString() = "A")
                            Telefon = DbVal.ToStr(.Item(9))
                            Fax = DbVal.ToStr(.Item(10))
                            Www = DbVal.ToStr(.Item(11))
                            Email = DbVal.ToStr(.Item(12))
                            ' The stav column value 2 marks the subject inactive; any other number
                            ' means active.
                            Neaktivni = (CType(.Item(13), Integer) = 2)
                            Poznamka = Trim(DbVal.ToStr(.Item(14)))
                            Ulice = Trim(DbVal.ToStr(.Item(15)))
                            Psc = DbVal.ToStr(.Item(16))
                            PObox = DbVal.ToStr(.Item(17))
                            Misto = Trim(DbVal.ToStr(.Item(18)))
                            Zeme = Trim(DbVal.ToStr(.Item(19)))
                            ' Only the single country name from ban_zeme is selected, so ZemeCesky
                            ' receives the same text.
                            ZemeCesky = Zeme
                            _StavKonkursu = DbVal.ToInt(.Item(20))
                            _StavKonkursuOd = DbVal.ToDate(.Item(21))
                            CisloOrientacni = Trim(DbVal.ToStr(.Item(22)))
                            CisloPopisne = Trim(DbVal.ToStr(.Item(23)))
                            IdDS = DbVal.ToStr(.Item(24))
                            Okres = DbVal.ToStr(.Item(25))
                            CastObce = DbVal.ToStr(.Item(26))
                            ZnakCisDom = DbVal.ToStr(.Item(27))
                            DodaciPosta = DbVal.ToStr(.Item(28))
                            Prijmeni = DbVal.ToStr(.Item(29))
                            Jmeno = DbVal.ToStr(.Item(30))
                            TitulPred = DbVal.ToStr(.Item(31))
                            TitulZa = DbVal.ToStr(.Item(32))
                            DatumNarozeni = DbVal.ToDate(.Item(33))
                            DicEu = DbVal.ToStr(.Item(34))
                            _StavKonkursuStr = DbVal.ToStr(.Item(35))

                        End While
                    End With
                End Using

                ' The reader is closed by its Using block before the same command and connection
                ' are reused for the three child queries. These queries filter on Id, so when no
                ' row was found they run with Id 0.
                _BankovniSpojeni = DejBankovniSpojeni(cmd)
                _Adresy = DejAdresy(cmd)
                _KontaktniOsoby = DejKontaktniOsoby(cmd)
            End Using
            LocalConnection.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Builds the account list in poradi order. A typ_uctu of "2" gives an empty currency and sets
    ''' the second Boolean argument, while any other type gets "CZK". A stav other than "2" sets the
    ''' first Boolean argument, and a spec_sym of "0" is passed as an empty string.
    ''' </summary>
    Private Function DejBankovniSpojeni(ByVal cmd As OleDbCommand) As List(Of BankovniUcet)
        Dim seznam As New List(Of BankovniUcet)

        cmd.CommandText = "SELECT ucet,ucet_d, ucet_zahranici, kod_ban, typ_uctu, stav, bic, spec_sym FROM kdd_ucet u"
        cmd.CommandText &= " WHERE ek_sub=" & Id & " ORDER by poradi"
        Using data As OleDbDataReader = cmd.ExecuteReader()
            With data
                While .Read()
                    seznam.Add(New BankovniUcet(CInt(.Item(0)), DbVal.ToStr(.Item(1)), DbVal.ToStr(.Item(2)), DbVal.ToStr(.Item(3)), _
                                                    IIf(.Item(4).ToString() = "2", "", "CZK").ToString(), (.Item(5).ToString() <> "2"), (.Item(4).ToString() = "2"), DbVal.ToStr(.Item(6)), _
                                                    IIf(DbVal.ToStr(.Item(7)) = "0", "", DbVal.ToStr(.Item(7))).ToString()))
                End While
            End With
        End Using

        Return seznam
    End Function
    ''' <summary>
    ''' Only the address ids are read here; each Adresa is built from its id by the Adresa
    ''' constructor.
    ''' </summary>
    Private Function DejAdresy(ByVal cmd As OleDbCommand) As List(Of Adresa)
        Dim seznam As New List(Of Adresa)

        cmd.CommandText = "SELECT adresa FROM kdf_adresa_vazba WHERE ek_sub=" & Id
        Using data As OleDbDataReader = cmd.ExecuteReader()
            With data
                While .Read()
                    seznam.Add(New Adresa(CInt(.Item(0))))
                End While
            End With
        End Using

        Return seznam
    End Function

    ''' <summary>
    ''' Contact persons hang on address links, so the join through kdf_adresa_vazba collects the
    ''' contacts of all the subject's addresses.
    ''' </summary>
    Private Function DejKontaktniOsoby(ByVal cmd As OleDbCommand) As List(Of KontaktniOsoba)
        Dim seznam As New List(Of KontaktniOsoba)

        cmd.CommandText = "SELECT  o.id_kont_osoba, o.id_adresa_vazba, jmeno, prijmeni, titul, funkce, tel_zamestnani, tel_domu, tel_mobil, fax, mail_adresa"
        cmd.CommandText &= " FROM kdf_kont_osoba o JOIN kdf_adresa_vazba av ON (o.id_adresa_vazba = av.id_adresa_vazba) "
        cmd.CommandText &= " WHERE av.ek_sub = " & Id
        Using data As OleDbDataReader = cmd.ExecuteReader()
            With data
                While .Read()
                    seznam.Add(New KontaktniOsoba(DbVal.ToInt(.Item(0)), DbVal.ToInt(.Item(1)), DbVal.ToStr(.Item(2)), DbVal.ToStr(.Item(3)), DbVal.ToStr(.Item(4)), DbVal.ToStr(.Item(5)), DbVal.ToStr(.Item(6)), DbVal.ToStr(.Item(7)), DbVal.ToStr(.Item(8)), DbVal.ToStr(.Item(9)), DbVal.ToStr(.Item(10))))
                End While
            End With
        End Using

        Return seznam
    End Function

    ''' <summary>
    ''' Stores the external subject number for this Id. OleDb ? placeholders are bound by position,
    ''' so the parameters must be added in the order they appear in the SQL. Any exception is
    ''' swallowed and reported as False.
    ''' </summary>
    Friend Function NastavitCisloSubjektuHeg(ByVal cisloSubjektu As Integer) As Boolean
        Dim result As Boolean
        Dim sql As String = "UPDATE kdf_ekosub SET cislo_subjektu_ext = ? WHERE ek_sub = ?"

        Try
            Using LocalConnection As New OleDbConnection(ConnectionKeeper.ConnString)
                LocalConnection.Open()
                Using cmd As OleDbCommand = New OleDbCommand(sql, LocalConnection)
                    cmd.Parameters.Add(New OleDbParameter("cislo_subjektu_ext", OleDbType.Integer)).Value = cisloSubjektu
                    cmd.Parameters.Add(New OleDbParameter("ek_sub", OleDbType.Integer)).Value = Id
                    cmd.ExecuteNonQuery()
                    result = True
                End Using
                LocalConnection.Close()
            End Using
        Catch ex As Exception
            result = False
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Removes existing heg_dic rows for this Id, then inserts one row pairing Id with the given
    ''' number. The parameter added first (Id) serves the DELETE and then, by position, the INSERT's
    ''' id_eksub. Any failure returns False.
    ''' </summary>
    Friend Function NastavitCisloSubjektuDic(ByVal cisloSubjektuDIC As Integer) As Boolean
        Dim ok As Boolean = False
        Dim sql As String = "DELETE heg_dic WHERE id_eksub = ?"
        Try
            Using pripoj As New OleDbConnection(ConnectionKeeper.ConnString)
                pripoj.Open()
                Using cmd As OleDbCommand = New OleDbCommand(sql, pripoj)
                    cmd.Parameters.Add(New OleDbParameter("id_ucet", OleDbType.Integer)).Value = Id
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Add(New OleDbParameter("dic_ext", OleDbType.Integer)).Value = cisloSubjektuDIC
                    cmd.CommandText = "INSERT INTO heg_dic (id_eksub, dic_ext) VALUES (?,?)"
                    cmd.ExecuteNonQuery()
                    ok = True
                End Using
                pripoj.Close()
            End Using
        Catch ex As Exception
            ok = False
        End Try

        Return ok
    End Function



    ''' <summary>
    ''' Stores the enum as its SmallInt value (for example Nenalezen becomes 2) together with its
    ''' start date. Unlike the Friend setters, failures are rethrown wrapped with a message rather
    ''' than returned as False.
    ''' </summary>
    Public Function NastavStavSpolehlivostiPlatce(ByVal stavNespolehlivosti As ENespolehlivyPlatce, ByVal datumOd As Date) As Boolean
        Dim result As Boolean
        Dim sql As String = "UPDATE kdf_ekosub SET nespolehlivy_platce_dph = ?, datum_nespolehlivy_od = ? WHERE ek_sub = ?"

        Try
            Using LocalConnection As New OleDbConnection(ConnectionKeeper.ConnString)
                LocalConnection.Open()
                Using cmd As OleDbCommand = New OleDbCommand(sql, LocalConnection)
                    cmd.Parameters.Add(New OleDbParameter("nespolehlivy_platce_dph", OleDbType.SmallInt)).Value = CShort(stavNespolehlivosti)
                    cmd.Parameters.Add(New OleDbParameter("datum_nespolehlivy_od", OleDbType.Date)).Value = datumOd
                    cmd.Parameters.Add(New OleDbParameter("ek_sub", OleDbType.Integer)).Value = Id
                    cmd.ExecuteNonQuery()
                    result = True
                End Using
                LocalConnection.Close()
            End Using
        Catch ex As Exception
            Throw New Exception("Nastala chyba při nastavení stavu spolehlivosti plátce DPH: " & ex.Message, ex)
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Returns 0 both when no subject has that external number (ExecuteScalar gives Nothing and
    ''' CInt(Nothing) is 0) and when any error occurs.
    ''' </summary>
    Public Shared Function DejIdEkosubDleCislaSubjektu(ByVal vCisloSubjektu As Integer) As Integer
        Dim idEksub As Integer
        Dim sql As String = "SELECT ek_sub FROM kdf_ekosub WHERE cislo_subjektu_ext = ?"

        Try
            Using pripoj As New OleDbConnection(ConnectionKeeper.ConnString)
                pripoj.Open()
                Using cmd As OleDbCommand = New OleDbCommand(sql, pripoj)
                    cmd.Parameters.Add(New OleDbParameter("cislo_subjektu_ext", OleDbType.Integer)).Value = vCisloSubjektu
                    idEksub = CInt(cmd.ExecuteScalar())
                End Using
                pripoj.Close()
            End Using
        Catch ex As Exception
            idEksub = 0
        End Try

        Return idEksub
    End Function

    Public Function OveritVIsir() As StavKonkursu.EStavIsir
        'XP1.2 nad ekonomickým subjektem.
        'V parametrech služby předáme následující data:
        'Právnická osoba: IČ
        'Fyzická osoba: RČ
        'Návratové hodnoty: StavVISIR
        Dim walker As StavKonkursu.EStavIsir = Business.StavKonkursu.EStavIsir.NEZJIŠTĚNO
        ' Cleared first, so after an early return LastIsirData shows that no reply was fetched.
        _lastIsirData = Nothing
        ' Without a numeric IČO or birth number, the service is not called and the result stays
        ' NEZJIŠTĚNO.
        If Val(Ico) = 0 And Val(RcProIsir) = 0 Then
            Return walker
        End If

        ' The full Ico and RcProIsir are sent; the reply may contain several records, which the
        ' processing routine matches back to this subject.
        _lastIsirData = WsIsirCuzkComm.Instance.GetIsirWsCuzkData(Ico, RcProIsir)

        If _lastIsirData IsNot Nothing Then
            Return OveritVIsir_ZpracovatData(_lastIsirData)
        End If
        Return walker
    End Function

    ''' <summary>
    ''' Scans the reply from its last record to its first, and stops at the first record whose IČO
    ''' or birth number matches. For a match it stores the state, updates the watched subject and
    ''' logs a "found in ISIR" event. An empty reply stores NEMÁ_ZÁPIS. In every case that gets past
    ''' the guards, a final "verified in ISIR" event is logged.
    ''' </summary>
    Private Function OveritVIsir_ZpracovatData(ByVal dataIsir As WsIsir2.isirWsCuzkData()) As StavKonkursu.EStavIsir
        Dim walker As StavKonkursu.EStavIsir = Business.StavKonkursu.EStavIsir.NEZJIŠTĚNO
        Dim iwalker As Integer
        Dim jeShoda As Boolean = False

        ' Repeats the caller's guards, so the routine can be called directly with the data kept in
        ' LastIsirData.
        If Val(Ico) = 0 And Val(RcProIsir) = 0 Then Return walker

        If dataIsir Is Nothing Then Return walker

        'nemusime se ptat jestli je to ico nebo rc ale jenom nejdriv jestli se tam rovna ico a pokud ne tak rc
        If dataIsir.Length >= 1 Then
            For i = dataIsir.Length - 1 To 0 Step -1
                jeShoda = False

                With dataIsir(i)
                    'zjistime jestli vratil bud ico nebo rc ked tak jdeme dalej
                    If (Ico IsNot Nothing And .ic IsNot Nothing) Then jeShoda = (Ico = .ic)
                    ' The service may return a birth number with a slash, which is removed before
                    ' comparing; for example "123456/7890" matches a stored "1234567890". The
                    ' result is ORed, so either an IČO match or a birth-number match is enough.
                    If (RcProIsir <> "") And (.rc IsNot Nothing) Then jeShoda = jeShoda Or (RcProIsir = Replace(.rc, "/", ""))

                    If jeShoda Then
                        'ziskani id stavu konkursu
                        iwalker = StavKonkursuList.DejIdStavuDleStavu(.druhStavKonkursu)

                        ' The state id from StavKonkursuList is cast to the ISIR enum, and the
                        ' current time is stored as the verification date.
                        NastavStavDleIsir(CType(iwalker, StavKonkursu.EStavIsir), .urlDetailRizeni, Now())

                        'Udalost - zjistenni negativniho stavu v ISIR
                        UdalostList.ZapisUdalost("U ekonomického subjektu <" & Nazev _
                                                    & "> zjištěn záznam v ISIR (" & CType(iwalker, StavKonkursu.EStavIsir).ToString() & ")",
                                                    Udalost.ETypUdalosti.Zjištěn_záznam_v_ISIR, 0D, False)
                        Exit For
                    End If

                End With
            Next
        Else
            ' Reached only for an empty array, meaning the register has no record for the subject.
            If dataIsir.Length = 0 Then
                NastavStavDleIsir(Business.StavKonkursu.EStavIsir.NEMÁ_ZÁPIS, Nothing, Now())
            End If
        End If

        ' The returned value comes from iwalker, which is set only when a record matched; on the
        ' empty-reply path and when nothing matched, it stays 0 and is cast as it is.
        walker = CType(iwalker, StavKonkursu.EStavIsir)

        UdalostList.ZapisUdalost("Ekonomický subjekt <" & Nazev _
                                    & "> ověřen v ISIR (" & CType(iwalker, StavKonkursu.EStavIsir).ToString() & ")", _
                                    Udalost.ETypUdalosti.Ověření_v_ISIR, 0D, False)

        Return walker
    End Function

    ''' <summary>
    ''' Writes the state to kdf_ekosub first, then forwards it with the proceedings URL to the
    ''' SledovanySubjekt linked to this Id. The forwarding happens only when such a watched subject
    ''' exists, shown by an Id above 0.
    ''' </summary>
    Private Sub NastavStavDleIsir(ByVal stavKonkursuIsir As StavKonkursu.EStavIsir, ByVal urlDetailRizeni As String, ByVal datum As Date)
        NastavDbStavDleIsir(stavKonkursuIsir, datum)

        Dim sledSubj As SledovanySubjekt = New SledovanySubjekt(Id, SledovanySubjekt.ETypExtSubjektu.Ek_subjekt)
        If sledSubj IsNot Nothing AndAlso sledSubj.Id > 0 Then
            sledSubj.NastavDbStavDleIsir(stavKonkursuIsir, urlDetailRizeni, datum)
        End If
    End Sub
    ''' <summary>
    ''' Updates only the insolvency columns of this Id. Errors are rethrown wrapped, so the caller
    ''' stops before the watched subject is updated.
    ''' </summary>
    Friend Sub NastavDbStavDleIsir(ByVal stavKonkursuIsir As StavKonkursu.EStavIsir, ByVal datum As Date)
        Dim sql As String = "UPDATE kdf_ekosub SET insolvencni_rejstrik_stav = ?, insolvencni_rejstrik_datum = ? WHERE ek_sub = ?"
        Try
            Using LocalConnection As New OleDbConnection(ConnectionKeeper.ConnString)
                LocalConnection.Open()
                Using cmd As OleDbCommand = New OleDbCommand(sql, LocalConnection)
                    cmd.Parameters.Add(New OleDbParameter("insolvencni_rejstrik_stav", OleDbType.Integer)).Value = CInt(stavKonkursuIsir)
                    cmd.Parameters.Add(New OleDbParameter("insolvencni_rejstrik_datum", OleDbType.Date)).Value = datum
                    cmd.Parameters.Add(New OleDbParameter("ek_sub", OleDbType.Integer)).Value = Me.Id
                    cmd.ExecuteNonQuery()
                End Using
                LocalConnection.Close()
            End Using

        Catch ex As Exception
            Throw New Exception("Nastala chyba při nastavení stavu subjektu dle ISIR do DB: " & ex.Message, ex)
        End Try

    End Sub

End Class
