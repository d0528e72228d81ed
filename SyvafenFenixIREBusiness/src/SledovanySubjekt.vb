Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SpolecneKlient.SpojeniDb
Imports Syvafen.Fenix.IRE.Business.Offline


''' <summary>
''' Třída reprezentující sledovaný subjekt
''' </summary>
''' <remarks>
''' </remarks>
Public Class SledovanySubjekt

#Region "Konstruktory"

    Public Sub New()
    End Sub

    Public Sub New(ByVal id As Integer, ByVal idExtSubjektu As Integer, ByVal icoSubjektu As String, ByVal rcSubjektu As String, _
                   ByVal nazevSubjektu As String, ByVal jmeno As String, ByVal sledovanOd As Date, ByVal stavKonkursu As StavKonkursu, _
                   ByVal stavOd As Date, ByVal typExtSubjektu As ETypExtSubjektu, ByVal datumNarozeni As Nullable(Of Date), _
                   ByVal stavKonkursuPredchozi As StavKonkursu, ByVal stavOdPredchozi As Nullable(Of Date), _
                   ByVal datumOvereni As Nullable(Of Date), ByVal urlDetailRizeni As String)

        _id = id
        _idExtSubjektu = idExtSubjektu
        _icoSubjektu = Trim(icoSubjektu)
        _rcSubjektu = Trim(rcSubjektu)
        _nazevSubjektu = nazevSubjektu
        _jmeno = jmeno
        _sledovanOd = sledovanOd
        _stavKonkursu = stavKonkursu
        _stavOd = stavOd
        _typExtSubjektu = typExtSubjektu
        _datumNarozeni = datumNarozeni
        _stavKonkursuPredchozi = stavKonkursuPredchozi
        _stavOdPredchozi = stavOdPredchozi
        _datumOvereni = datumOvereni
        _urlDetailRizeni = urlDetailRizeni

    End Sub


    ''' <summary>
    ''' vytakha sledovany subjekt z db podle jeho id
    ''' </summary>
    ''' <param name="idSledovanySubjekt"></param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal idSledovanySubjekt As Integer)
        ' If no row has this id, the object stays empty with Id = 0.
        NactiSeDleId(idSledovanySubjekt)
    End Sub


    ''' <summary>
    ''' Vytaha ze databaze sledovany subjekt, vychazi z idExtSubjektu a z informace jiz typu extSubjektu (z enumu)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal pIdExtSubjekt As Integer, ByVal pTypExtSubj As ETypExtSubjektu)
        DbNactiSubjektDleExtSubjektu(pIdExtSubjekt, pTypExtSubj)
    End Sub

#End Region

#Region "Nacitani z db"
    ''' <summary>
    ''' Znovu načte sledovaný subjekt z databáze ( Id je nastaven, zbytek je aktualizován z DB )
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DbNactiZnovu()
        ' This depends on Id already being set; when Id is 0 the query finds nothing and the
        ' fields are left as they are.
        NactiSeDleId(Id)
    End Sub

    ''' <summary>
    ''' Naplni se hodnotami z db získanými na základě předaného id
    ''' </summary>
    ''' <param name="idSledovanySubjekt"></param>
    ''' <remarks>
    ''' </remarks>
    Public Sub NactiSeDleId(ByVal idSledovanySubjekt As Integer)
        Dim pSql As String
        pSql = "SELECT id_sledovany_subjekt, id_ext_sub, ico_subjektu, rc_subjektu, nazev_subjektu, iss.jmeno, sledovan_od, id_stav_konkursu, stav_od, typ_ext_sub, pohd.narozeni, id_stav_konkursu_predchozi, stav_od_predchozi, datum_overeni, url_detail_rizeni "
        ' The birth date is joined only for typ_ext_sub = 2 (Plátce_poh), so narozeni is NULL
        ' for every other type.
        pSql &= " FROM ire_sledovany_subjekt iss LEFT JOIN poh_dluznik pohd ON iss.id_ext_sub = pohd.dluznik AND iss.typ_ext_sub = 2"
        pSql &= " WHERE iss.id_sledovany_subjekt=?"
        Using spojeni As New OleDbConnection(ConnectionKeeper.ConnString)

            spojeni.Open()
            Using Command As New OleDbCommand(pSql, spojeni)
                ' id_sledovany_subjekt 
                Command.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = idSledovanySubjekt
                'nacte data sledovaneho subjektu
                DbCommandReadSubject(Command)
            End Using
            spojeni.Close()
        End Using
    End Sub


    ''' <summary>
    ''' vytakha sledovany subjekt z db podle jeho id externiho subjektu a typu subjektu
    ''' </summary>
    ''' <param name="pIdExtSubjekt"></param>
    ''' <remarks>
    ''' Prerobeno pro parametr IdExtSubjektu misto instancni props
    ''' </remarks>
    Private Sub DbNactiSubjektDleExtSubjektu(ByVal pIdExtSubjekt As Integer, ByVal pTypExtSubj As ETypExtSubjektu)

        Dim pSql As String
        pSql = "SELECT id_sledovany_subjekt, id_ext_sub, ico_subjektu, rc_subjektu, nazev_subjektu, iss.jmeno, sledovan_od, id_stav_konkursu, stav_od, typ_ext_sub, pohd.narozeni, id_stav_konkursu_predchozi, stav_od_predchozi, datum_overeni, url_detail_rizeni "
        pSql &= " FROM ire_sledovany_subjekt iss LEFT JOIN poh_dluznik pohd ON iss.id_ext_sub = pohd.dluznik AND iss.typ_ext_sub = 2"
        pSql &= " WHERE id_ext_sub=? And typ_ext_sub = ?"
        Using spojeni As New OleDbConnection(ConnectionKeeper.ConnString)
            spojeni.Open()
            Using Command As New OleDbCommand(pSql, spojeni)

                ' id_ext_sub
                Command.Parameters.Add(New OleDbParameter("id_ext_sub", OleDbType.Integer)).Value = pIdExtSubjekt
                'TypeEnum jsou hodnoty SMALLINT, takže jen přetypování
                Command.Parameters.Add(New OleDbParameter("typ_ext_sub", OleDbType.SmallInt)).Value = CShort(pTypExtSubj)

                'nacte data sledovaneho subjektu
                DbCommandReadSubject(Command)

            End Using
            spojeni.Close()
        End Using
    End Sub

    ''' <summary>
    ''' reader pro naplnění dat o subjektu. Metoda je pouze pro pomoucek..
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub DbCommandReadSubject(ByVal command As OleDbCommand)
        Using rdr As OleDbDataReader = command.ExecuteReader
            With rdr
                ' If several rows match, the last one wins. If no row matches, the fields keep
                ' their earlier values, so a new object keeps Id = 0.
                While .Read
                    _id = DbVal.ToInt(.Item("id_sledovany_subjekt"))
                    _idExtSubjektu = DbVal.ToInt(.Item("id_ext_sub"))
                    _icoSubjektu = Trim(DbVal.ToStr(.Item("ico_subjektu")))
                    _rcSubjektu = Trim(DbVal.ToStr(.Item("rc_subjektu")))
                    _nazevSubjektu = DbVal.ToStr(.Item("nazev_subjektu"))
                    _jmeno = DbVal.ToStr(.Item("jmeno"))
                    _sledovanOd = DbVal.ToDate(.Item("sledovan_od"))
                    _stavKonkursu = New StavKonkursu(DbVal.ToInt(.Item("id_stav_konkursu")))
                    _stavOd = DbVal.ToDate(.Item("stav_od"))
                    _typExtSubjektu = DbVal.ToInt(.Item("typ_ext_sub"))
                    _datumNarozeni = DbVal.ToNullDate(.Item("narozeni"))
                    ' A NULL previous state becomes Nothing, not a StavKonkursu object; the
                    ' *Predchozi getters check for this.
                    Dim idKPred As Integer? = DbTools.ToNullableInteger(.Item("id_stav_konkursu_predchozi"))
                    If idKPred.HasValue Then
                        _stavKonkursuPredchozi = New StavKonkursu(idKPred.Value)
                    Else
                        _stavKonkursuPredchozi = Nothing
                    End If
                    _stavOdPredchozi = DbVal.ToNullDate(.Item("stav_od_predchozi"))
                    _datumOvereni = DbVal.ToNullDate(.Item("datum_overeni"))
                    _urlDetailRizeni = DbVal.ToStr(.Item("url_detail_rizeni"))

                End While
            End With
        End Using
    End Sub
#End Region

#Region "Konstruktory"

    ''' <summary>
    ''' Constructor class
    ''' </summary>
    ''' <param name="icoSubjektu">ICO subjektu</param>
    ''' <param name="rcSubjektu">Rodne cislo subjektu</param>
    ''' <param name="nazevSubjektu">Nazev subjektu</param>
    ''' <param name="jmenoSubjektu">Jmeno subjketu</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal idExtSubjektu As Integer, ByVal icoSubjektu As String, ByVal rcSubjektu As String, ByVal nazevSubjektu As String, ByVal jmenoSubjektu As String, ByVal typExtSubjektu As ETypExtSubjektu, ByVal datumNarozeni As Nullable(Of Date))
        ' This constructor leaves the state, the state dates and Id unset; StavKonkursu is
        ' Nothing until the object is loaded or saved and reloaded.
        _idExtSubjektu = idExtSubjektu
        _icoSubjektu = icoSubjektu
        _rcSubjektu = rcSubjektu
        _jmeno = jmenoSubjektu
        _nazevSubjektu = nazevSubjektu
        _typExtSubjektu = typExtSubjektu
        _datumNarozeni = datumNarozeni
    End Sub

    Public Sub New(ByVal dluznik As Dluznik)
        With dluznik
            _idExtSubjektu = .Id
            _icoSubjektu = .Ico
            _rcSubjektu = .RodneCislo
            _jmeno = .Jmeno
            ' The debtor's surname is stored as NazevSubjektu; the ISIR name lookup depends on
            ' this.
            _nazevSubjektu = .Prijmeni
            _sledovanOd = Now
            ' This -1 state exists only in memory. DbUlozNovyNeboNajdi inserts NEZJIŠTĚNO and
            ' the server date instead of these field values.
            _stavKonkursu = New StavKonkursu(-1)
            _stavOd = Now
            _typExtSubjektu = ETypExtSubjektu.Plátce_poh
            _datumNarozeni = dluznik.DatumNarozeni
            _stavKonkursuPredchozi = Nothing
            _stavOdPredchozi = Nothing
            _datumOvereni = Nothing
            _urlDetailRizeni = Nothing
        End With
    End Sub

#End Region

#Region " Instancni vlastnosti "

    Private _id As Integer = 0
    Public ReadOnly Property Id() As Integer
        Get
            Return _id
        End Get
    End Property

    Private _idExtSubjektu As Integer
    Public ReadOnly Property IdExtSubjektu() As Integer
        Get
            Return _idExtSubjektu
        End Get
    End Property

    Private _icoSubjektu As String
    Public ReadOnly Property IcoSubjektu() As String
        Get
            Return _icoSubjektu
        End Get
    End Property

    Private _rcSubjektu As String
    Public ReadOnly Property RcSubjektu() As String
        Get
            Return _rcSubjektu
        End Get
    End Property

    Private _nazevSubjektu As String
    Public ReadOnly Property NazevSubjektu() As String
        Get
            Return _nazevSubjektu
        End Get
    End Property

    Private _jmeno As String
    Public ReadOnly Property JmenoSubjektu() As String
        Get
            Return _jmeno
        End Get
    End Property

    Public ReadOnly Property NazevSubjektuUplny() As String
        Get
            'pokud nazev subjektu obsahuje jmeno subjektu pouzij jen nazev subjektu. v opacnem pripade pouzij nazev+jmeno
            Return IIf(_nazevSubjektu.Contains(_jmeno), _nazevSubjektu, _nazevSubjektu & " " & _jmeno).ToString
        End Get
    End Property

    Private _sledovanOd As Date
    Public ReadOnly Property SledovanOd() As Date
        Get
            ' Only the date part is returned; the time of day is dropped.
            Return _sledovanOd.Date
        End Get
    End Property

    Private _stavKonkursu As StavKonkursu
    Public ReadOnly Property StavKonkursu() As StavKonkursu
        Get
            Return _stavKonkursu
        End Get
    End Property

    Public ReadOnly Property StavKonkursuStr() As String
        Get
            Return _stavKonkursu.Stav
        End Get
    End Property

    Private _stavOd As Date
    Public ReadOnly Property StavOd() As Date
        Get
            Return _stavOd
        End Get
    End Property

    Public ReadOnly Property StavOdStr() As String
        Get
            ' Day and month are written without leading zeros and the time uses a 24-hour
            ' clock, the same format as the other *Str date properties.
            Return StavOd.ToString("d.M.yyyy H:mm")
        End Get
    End Property

    Private _stavKonkursuPredchozi As StavKonkursu
    Public ReadOnly Property StavKonkursuPredchozi() As StavKonkursu
        Get
            Return _stavKonkursuPredchozi
        End Get
    End Property

    Public ReadOnly Property StavKonkursuPredchoziStr() As String
        Get
            Return If(IsNothing(_stavKonkursuPredchozi), Nothing, _stavKonkursuPredchozi.Stav)
        End Get
    End Property

    Private _stavOdPredchozi As Nullable(Of Date)
    Public ReadOnly Property StavOdPredchozi() As Nullable(Of Date)
        Get
            Return _stavOdPredchozi
        End Get
    End Property

    Public ReadOnly Property StavOdPredchoziStr() As String
        Get
            Return If(_stavOdPredchozi.HasValue, StavOdPredchozi.Value.ToString("d.M.yyyy H:mm"), Nothing)
        End Get
    End Property

    Private _datumOvereni As Nullable(Of Date)
    Public ReadOnly Property DatumOvereni() As Nullable(Of Date)
        Get
            Return _datumOvereni
        End Get
    End Property

    Public ReadOnly Property DatumOvereniStr() As String
        Get
            Return If(DatumOvereni.HasValue, DatumOvereni.Value.ToString("d.M.yyyy H:mm"), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' gets priznak, zda pri poslednim overeni doslo ke zmene stavu
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ZmenaStavu() As Boolean
        Get
            If DatumOvereni.HasValue Then
                ' True when the subject has been verified and either no previous state exists
                ' or the previous state differs and the verification time equals StavOd
                ' exactly. Both write paths set stav_od and datum_overeni to the same value
                ' when the state changes, so the equality means the change happened at the
                ' last check. A subject with no previous state counts as changed on every
                ' verification.
                If IsNothing(StavKonkursuPredchozi) OrElse (Not IsNothing(StavKonkursuPredchozi) AndAlso StavKonkursuPredchozi.Id <> Me.StavKonkursu.Id AndAlso Date.Compare(DatumOvereni.Value, StavOd) = 0) Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property ZmenaStavuStr() As String
        Get
            Return If(ZmenaStavu, "Ano", "Ne")
        End Get
    End Property

    ''' <summary>
    ''' gets typ externiho subjektu (zatim pouzit jen pro pohledavky)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _typExtSubjektu As ETypExtSubjektu
    Public ReadOnly Property TypExtSubjektu() As ETypExtSubjektu
        Get
            Return _typExtSubjektu
        End Get
    End Property

    ''' <summary>
    ''' gets datum narozeni (zatim pouzit jen pro pohledavky)
    ''' </summary>
    ''' <value></value>
    ''' <returns>datum narozeni, pripadne nothing pokud neni znam</returns>
    ''' <remarks></remarks>
    Private _datumNarozeni As Nullable(Of Date)
    Public ReadOnly Property DatumNarozeni() As Nullable(Of Date)
        Get
            Return _datumNarozeni
        End Get
    End Property

    ''' <summary>
    ''' gets datum narozeni formatovany jako kratke datum
    ''' </summary>
    ''' <value></value>
    ''' <returns>datum narozeni pokud je znam, v opacne pripade vraci vrati prazdny string</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DatumNarozeniStr() As String
        Get
            Return If(_datumNarozeni.HasValue, _datumNarozeni.Value.ToShortDateString, "")
        End Get
    End Property

    ''' <summary>
    ''' gets detail rizeni
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _urlDetailRizeni As String
    Public ReadOnly Property UrlDetailRizeni() As String
        Get
            Return _urlDetailRizeni
        End Get
    End Property

    ''' <summary>
    ''' kvuli lazy load
    ''' </summary>
    Private _adresy As List(Of Adresa) = Nothing
    ''' <summary>
    ''' Vrátí seznam adres dlužníka (lazy načítaný pri prvním volání)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Adresy() As List(Of Adresa)
        Get
            If _adresy Is Nothing Then
                ' For types other than Plátce_poh, NactiAdresy returns Nothing, so the cache
                ' never fills and the loader runs again on each access.
                _adresy = NactiAdresy()
            End If
            Return _adresy
        End Get
    End Property

#End Region

#Region " Instancni metody "

    Public Enum ETypExtSubjektu
        Neurčeno = 0
        Ek_subjekt = 1
        Plátce_poh = 2
    End Enum

    Public Enum ETypKlice
        ICO = 1
        RC = 2
    End Enum

    ''' <summary>
    ''' Pokud jsou znama datum overeni a datum zmeny stavu, vrati datum ktere je vice aktualni
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function DejPosledniDatumOvereni() As Date
        ' pri overovani je vice aktualnejsi datum overeni. datum stavu je platne pro obe strany - cuzk, isir
        If DatumOvereni.HasValue Then
            ' Verification is at least as recent as the last state change, so the verification
            ' date wins whenever it exists.
            Return DatumOvereni.Value
        End If
        Return StavOd
    End Function


    ''' <summary>
    ''' Overi subjekt v ISIRu a podle vysledku
    ''' aktualizuje stav instance
    ''' </summary>
    ''' <remarks>
    '''</remarks>
    Public Sub OveritVIsirEx()
        Dim posledniOvereni As Date
        ' posledniOvereni is filled in through the ByRef parameter and then used both as the
        ' new state date and as the verification date.
        Dim stavKIsir As StavKonkursu.EStavIsir = OveritVIsir_Base(posledniOvereni)
        ' nastavi udaje instancni vokosti
        AktualizujStavInstance(stavKIsir, posledniOvereni)
    End Sub

    ''' <summary>
    ''' ijen jako spolecnej vokl.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function OveritVIsir() As StavKonkursu.EStavIsir
        ' The date reported back by the check is discarded; only the state is returned.
        Dim posledniOvereni As Date = Now
        Return OveritVIsir_Base(posledniOvereni)
    End Function

    ''' <summary>
    ''' Pokusi se zjistit, zda o konkurz pri dotazu do Isiru podle zadanych udaju
    ''' </summary>
    ''' <returns>naleznuty stav isir, do parametru posledniOvereni dosadi datum posledni aktualizace stavu dluznika</returns>
    ''' <remarks>
    ''' Viz  DT 2189745 Offline aplikace - odebrat konkurzy
    ''' </remarks>
    Private Function OveritVIsir_Base(ByRef datum As Date) As StavKonkursu.EStavIsir

        ' Default result for every early return and for an empty service answer.
        Dim vratStav As StavKonkursu.EStavIsir = StavKonkursu.EStavIsir.NEZJIŠTĚNO

        Dim isir_cuzk_data() As WsIsir2.isirWsCuzkData = Nothing ' aktualni aktualizovany zaznam

        ' podstatou kontrol je, ze jsem sem povoleno vstupovat, jsou-li splneny urcite predpoklady
        If (TypExtSubjektu = ETypExtSubjektu.Ek_subjekt And String.IsNullOrEmpty(IcoSubjektu)) Then
            ' Rešení je aby se sem pro subjekty ktere jsou ek_subjekt a nemaj ICO nevpoštelo a rovnou se vratilo
            ' E-Kniha subjekt nemá IČO (nenajdu v ISIRU) => "4   žádný konkurs", proto vracím EStavIsir.Nezjištěno
            datum = Now
            Return vratStav
        End If


        'jsou-li splneny predpoklady, overime hodntu v ISIRU pro aktualizovany zanam. prazdne vraci "0   nezjistitelny stav"

        'na vstupu neni ICO, ani RC
        If (String.IsNullOrEmpty(IcoSubjektu) And String.IsNullOrEmpty(RcSubjektu)) AndAlso ((TypExtSubjektu <> ETypExtSubjektu.Plátce_poh) Or _
            String.IsNullOrEmpty(DatumNarozeniStr) Or String.IsNullOrEmpty(JmenoSubjektu) Or String.IsNullOrEmpty(NazevSubjektu)) Then
            datum = Now
            Return vratStav '=> "0   nezjistitelny stav" a vyskoci ven z metody Overit
        End If

        'muze volat isir web metody. povolene bud vstup "jmeno,prijmeni, datum narozeni" nebo "RC,IC"
        If (String.IsNullOrEmpty(IcoSubjektu) And String.IsNullOrEmpty(RcSubjektu)) Then
            ' The birth date goes through its short-date string and back in the current
            ' culture, so any time part is dropped. The check above guarantees the string is
            ' not empty here.
            Dim datumNarozeni As Date = CDate(DatumNarozeniStr)
            ' NazevSubjektu is passed as the surname; the Dluznik constructor stores Prijmeni
            ' in that field.
            isir_cuzk_data = WsIsirCuzkComm.Instance.GetIsirWsCuzkData(NazevSubjektu, JmenoSubjektu, datumNarozeni)
        Else
            ' It is enough for either the ICO or the RC to be filled in; the other one may be
            ' empty.
            isir_cuzk_data = WsIsirCuzkComm.Instance.GetIsirWsCuzkData(IcoSubjektu, RcSubjektu)
        End If

        ' The date is taken only after the web service call returns; if the call throws, the
        ' exception propagates and datum is not assigned here.
        datum = Now ' vyslo, rict, ze data jsou aktualni

        ' prosel dotaz. neco posbirej
        If (Not IsNothing(isir_cuzk_data)) Then
            vratStav = IreManager.OveritVIsir_ZpracovatData(Me, isir_cuzk_data, datum)
        End If

        Return vratStav
    End Function

    ''' <summary>
    ''' Nastavi objekt podle predaneho isir_stavu a url
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub NastavDbStavDleIsir(ByVal stavKonkursuIsir As StavKonkursu.EStavIsir, ByVal urlDetailRizeniIsir As String, ByVal datum As Date)
        ' pokud je jiny stav v Isiru tak nastav predchozi a nastav novy stav, jinak nic (jen datum zjisteni)

        Dim stavKonkursuKNastaveniId As Integer ' viz vyse
        Dim stavKonkursuKNastaveniDatum As Date
        Dim stavKonkursuKNastavani_predId As Object = DBNull.Value
        Dim stavKonkursuKNastavani_predDatum As Object = DBNull.Value
        Dim stavKonkursuKNastavani_datum As Object = DBNull.Value
        ' An EStavIsir value is compared with the stored state id, so the enum values must
        ' match the ids used in id_stav_konkursu.
        If stavKonkursuIsir <> _stavKonkursu.Id Then
            ' jiny stav? pak dej aktualni do predchoziho a nastav nove datumy a datum zjisteni
            stavKonkursuKNastavani_predId = _stavKonkursu.Id
            stavKonkursuKNastavani_predDatum = _stavOd
            stavKonkursuKNastaveniId = stavKonkursuIsir
            stavKonkursuKNastaveniDatum = datum
        Else ' stejnej stav, necht ho jako - preto datumy stejne
            If Not IsNothing(_stavKonkursuPredchozi) Then
                stavKonkursuKNastavani_predId = _stavKonkursuPredchozi.Id
            End If
            If _stavOdPredchozi.HasValue Then
                stavKonkursuKNastavani_predDatum = _stavOdPredchozi.Value
            End If
            stavKonkursuKNastaveniId = _stavKonkursu.Id
            stavKonkursuKNastaveniDatum = _stavOd
        End If

        ' Despite its name, this variable carries the proceedings URL. An empty or missing URL
        ' leaves it DBNull, so the stored url_detail_rizeni is cleared rather than kept.
        If Not String.IsNullOrEmpty(urlDetailRizeniIsir) Then
            stavKonkursuKNastavani_datum = urlDetailRizeniIsir
        End If

        Dim sql As String = "UPDATE ire_sledovany_subjekt SET id_stav_konkursu = ?, stav_od = ?, id_stav_konkursu_predchozi=?, stav_od_predchozi=?, datum_overeni=?, url_detail_rizeni=? " & _
            " WHERE id_sledovany_subjekt = ?"
        Try
            Using oConn As New OleDbConnection(ConnectionKeeper.ConnString)
                oConn.Open()
                Using oCmd As New OleDbCommand(sql, oConn)
                    ' OLE DB binds the ? placeholders by position and ignores parameter names,
                    ' so these Add calls must follow the column order in the SQL text.
                    oCmd.Parameters.Add(New OleDbParameter("id_stav_konkursu", OleDbType.Integer)).Value = stavKonkursuKNastaveniId
                    oCmd.Parameters.Add(New OleDbParameter("stav_od", OleDbType.Date)).Value = stavKonkursuKNastaveniDatum
                    oCmd.Parameters.Add(New OleDbParameter("id_stav_konkursu_predchozi", OleDbType.Integer)).Value = stavKonkursuKNastavani_predId
                    oCmd.Parameters.Add(New OleDbParameter("stav_od_predchozi", OleDbType.Date)).Value = stavKonkursuKNastavani_predDatum
                    ' datum_overeni is always set, whether or not the state changed.
                    oCmd.Parameters.Add(New OleDbParameter("datum_overeni", OleDbType.Date)).Value = datum
                    oCmd.Parameters.Add(New OleDbParameter("url_detail_rizeni", OleDbType.VarChar)).Value = stavKonkursuKNastavani_datum
                    oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = Me.Id
                    oCmd.ExecuteNonQuery()
                End Using
                oConn.Close()
            End Using
        Catch ex As Exception
            Throw New Exception("Nastala chyba při nastavení stavu sledovaného subjektu v DB dle ISIR: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Nacte a vrati seznam adres dluznika
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Function NactiAdresy() As List(Of Adresa)
        Dim vsechnyAdresy As List(Of Adresa) = Nothing
        If TypExtSubjektu = ETypExtSubjektu.Plátce_poh Then
            vsechnyAdresy = Dluznik.NactiAdresyDluznika(IdExtSubjektu)
        End If
        Return vsechnyAdresy
    End Function

    ''' <summary>
    ''' trida v Referenci kopiruje ws-tridu. jen implicitne prevadi objekt uvnitr na spravny typ. takhle to rucne skrz instanci mohu ulozit do intance, ale nejde to jako param
    ''' pres primo predanej objekt
    ''' </summary>
    ''' <param name="pStavIsir"></param>
    ''' <param name="pDatumOvereni"></param>
    ''' <remarks></remarks>
    Public Sub AktualizujStavInstance(ByVal pStavIsir As StavKonkursu.EStavIsir, _
                                      ByVal pDatumOvereni As Date)

        Dim vNovyStavKonkursu As New StavKonkursu(pStavIsir)

        ' Passing the same date for StavOd and DatumOvereni is what lets ZmenaStavu detect
        ' that the state changed at this verification.
        AktualizujStavInstance(vNovyStavKonkursu, pDatumOvereni, pDatumOvereni)

    End Sub

    ''' <summary>
    ''' procpresovany z Members
    ''' Přidáno další datum, které se nastaví jako DatumOvereni, pokud je požadavek reálně net
    ''' </summary>
    ''' <param name="pStavKonkursu"></param>
    ''' <param name="pStavOd"></param>
    ''' <param name="pDatumOvereni"></param>
    ''' <remarks></remarks>
    Public Sub AktualizujStavInstance(ByVal pStavKonkursu As StavKonkursu, _
                                      ByVal pStavOd As Date, _
                                      ByVal pDatumOvereni As Nullable(Of Date))

        'Pokud nastavuji nový stav konkursu
        If Not (pStavKonkursu.Id = _stavKonkursu.Id) Then

            _stavKonkursuPredchozi = _stavKonkursu
            _stavOdPredchozi = _stavOd
            _stavKonkursu = pStavKonkursu
            _stavOd = pStavOd

        End If
        'nastavi datum i kdyby se stav nezmenil
        _datumOvereni = pDatumOvereni

    End Sub

    ''' <summary>
    ''' Vymaže sledovaný subjekt z databáze.
    ''' </summary>
    ''' <param name="vcetneVazbyNaPredplatitele">pokud je parametr nastaven na Ano, maže se sledovaný subjekt i s případnou vazbou na příjemce notifikací (generický vymaz)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DbVymaz(ByVal vcetneVazbyNaPredplatitele As Boolean) As Boolean

        ' vstupní kontroly nejsou - poresil jsem na úrovni formu

        Dim vOK As Boolean = True
        ' A single command object is reused. After the CommandText change, its one parameter
        ' still binds to the single ? in the second statement.
        Dim vSQL = "DELETE ire_subjekty_predplatitele WHERE id_sledovany_subjekt = ?"
        Try
            Using oConn As New OleDbConnection(ConnectionKeeper.ConnString)
                oConn.Open()

                'vymaz navazanych predplatitelu
                Using oCmd As New OleDbCommand(vSQL, oConn)
                    'id_sledovany_subjekt
                    oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = Me.Id

                    ' Without the flag, the subscriber links are not deleted, and only the
                    ' subject row is removed.
                    If vcetneVazbyNaPredplatitele Then
                        oCmd.ExecuteNonQuery()
                    End If

                    ' The two deletes run without a transaction, so if the second one fails,
                    ' the links deleted by the first stay deleted.
                    oCmd.CommandText = "DELETE ire_sledovany_subjekt WHERE id_sledovany_subjekt = ?"
                    oCmd.ExecuteNonQuery()
                End Using
                oConn.Close()
            End Using
        Catch ex As Exception
            Throw New Exception("Nastala výjimka při pokusu o vymazání sledovaného subjektu <" & _nazevSubjektu & ">: " & ex.Message, ex)
        End Try
        ' This method always returns True; any failure surfaces as the exception thrown above.
        Return vOK
    End Function

    ''' <summary>
    ''' nacte do sledovaneho subjektu data
    ''' </summary>
    ''' <param name="vIco"></param>
    ''' <param name="vRc"></param>
    ''' <param name="vNazev"></param>
    ''' <param name="vJmeno"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetAfterEdit(ByVal vIco As String, ByVal vRc As String, ByVal vNazev As String, ByVal vJmeno As String) As Boolean
        ' This changes memory only; DbUlozOprava writes the values, and always returns True.
        Dim vOK As Boolean = True
        _icoSubjektu = vIco
        _rcSubjektu = vRc
        _nazevSubjektu = vNazev
        _jmeno = vJmeno
        Return vOK
    End Function

    ''' <summary>
    ''' Ulozi opravu sledovaneho subjektu do databaze
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function DbUlozOprava() As Boolean

        Dim vOK As Boolean = True
        Dim vSQL = "UPDATE ire_sledovany_subjekt SET ico_subjektu = ?, rc_subjektu = ?, nazev_subjektu =?, jmeno = ? WHERE id_sledovany_subjekt =?"
        Try
            Using oConn As New OleDbConnection(ConnectionKeeper.ConnString)
                oConn.Open()
                Using oCmd As New OleDbCommand(vSQL, oConn)
                    ' Empty values are stored as a single space, the same way as on insert.
                    oCmd.Parameters.Add(New OleDbParameter("ico_subjektu", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.IcoSubjektu)
                    oCmd.Parameters.Add(New OleDbParameter("rc_subjektu", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.RcSubjektu)
                    oCmd.Parameters.Add(New OleDbParameter("nazev_subjektu", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.NazevSubjektu)
                    oCmd.Parameters.Add(New OleDbParameter("jmeno", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.JmenoSubjektu)
                    oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = Me.Id
                    oCmd.ExecuteNonQuery()
                End Using
                oConn.Close()
            End Using
        Catch ex As Exception
            Throw New Exception("Nastala výjimka při pokusu o opravu sledovaného subjektu <" & _nazevSubjektu & ">: " & ex.Message, ex)
        End Try
        Return vOK
    End Function

#End Region

#Region "Sdílené metody"

    'NUTNO DAT NECO NEBO NULL DO DB
    Private Function StringToDbStringNotNull(ByVal text As String) As String
        ' Nothing and "" are both stored as a single space, so these columns never receive
        ' NULL or an empty string; any other text is passed through as is.
        Return If(String.IsNullOrEmpty(text), " ", text)
    End Function

    ''' <summary>
    ''' Hleda zda jiz v databazi existuje stejny subjekt, ktery chceme ulozit. Pokud existuje, vraci jeho Id
    ''' </summary>
    ''' <returns>Id nalezeneho sledovaneho subjektu</returns>
    ''' <remarks></remarks>
    Private Function DbNajdiId() As Integer
        Dim vStrKlic As String
        Dim vTypKlice As SledovanySubjekt.ETypKlice
        ' 0 means no matching subject was found.
        Dim vId As Integer = 0

        ' ICO takes priority over RC; the external id and type are used only when both are
        ' empty. Both strings must be non-Nothing, because .Length is read on them.
        If Me.IcoSubjektu.Length > 0 Or Me.RcSubjektu.Length > 0 Then
            If Me.IcoSubjektu.Length > 0 Then
                vStrKlic = Me.IcoSubjektu
                vTypKlice = ETypKlice.ICO
            Else
                vStrKlic = Me.RcSubjektu
                vTypKlice = ETypKlice.RC
            End If
            vId = SledovanySubjektList.DejIdSledovanehoSubjektuDleKlice(vStrKlic, vTypKlice)
        Else
            vId = SledovanySubjektList.DejIdSledovanehoSubjektuDleIdExtSubj(Me.IdExtSubjektu, Me.TypExtSubjektu)
        End If

        Return vId

    End Function

    ''' <summary>
    ''' Ulozi novy sledovany subjekt do databaze pokud je unikatni
    ''' </summary>
    ''' <returns>id Sledovaneho subjketu</returns>
    ''' <remarks></remarks>
    Public Function DbUlozNovyNeboNajdi() As Integer

        ' When an existing subject is found, only _id is set; the stored row is not updated
        ' with this object's values.
        Dim vId As Integer = DbNajdiId()
        Dim vSQL As String = _
        "INSERT INTO ire_sledovany_subjekt " & _
        "(id_sledovany_subjekt, id_ext_sub, ico_subjektu, rc_subjektu,nazev_subjektu, " & _
        "jmeno, sledovan_od, id_stav_konkursu, stav_od, typ_ext_sub, " & _
        "id_stav_konkursu_predchozi, stav_od_predchozi, datum_overeni) " & _
        "VALUES (?,?,?, ?,?,?," & DbFunkce.SQLGetDate() & ", ?," & DbFunkce.SQLGetDate() & ", ?, ?, ?, ?)"
        Using oConn As New OleDbConnection(ConnectionKeeper.ConnString)
            oConn.Open()
            Using oCmd As New OleDbCommand(vSQL, oConn)

                If vId = 0 Then
                    ' The new id comes from GetNextID on the same connection, and _id is set
                    ' before the insert runs.
                    vId = GetNextID("ire_sledovany_subjekt", _
                                   "id_sledovany_subjekt", _
                                    oConn, Nothing)
                    _id = vId

                    'id_sledovany_subjekt
                    oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = vId
                    ' id_ext_sub
                    oCmd.Parameters.Add(New OleDbParameter("id_ext_sub", OleDbType.Integer)).Value = Me.IdExtSubjektu
                    'ico_subjektu
                    oCmd.Parameters.Add(New OleDbParameter("ico_subjektu", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.IcoSubjektu)
                    'rc_subjektu
                    oCmd.Parameters.Add(New OleDbParameter("rc_subjektu", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.RcSubjektu)
                    'nazev_subjektu
                    oCmd.Parameters.Add(New OleDbParameter("nazev_subjektu", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.NazevSubjektu)
                    'jmeno
                    oCmd.Parameters.Add(New OleDbParameter("jmeno", OleDbType.VarChar)).Value = StringToDbStringNotNull(Me.JmenoSubjektu)
                    ' id_stav_konkursu
                    oCmd.Parameters.Add(New OleDbParameter("id_stav_konkursu", OleDbType.Integer)).Value = StavKonkursu.EStavIsir.NEZJIŠTĚNO
                    'TypeEnum jsou hodnoty SMALLINT, takže jen přetypování
                    oCmd.Parameters.Add(New OleDbParameter("typ_ext_sub", OleDbType.SmallInt)).Value = CShort(Me.TypExtSubjektu)
                    ' stavKonkursuPredchozi
                    oCmd.Parameters.Add(New OleDbParameter("id_stav_konkursu_predchozi", OleDbType.Integer)).Value = DBNull.Value
                    ' stavOdPredchozi
                    oCmd.Parameters.Add(New OleDbParameter("stav_od_predchozi", OleDbType.Date)).Value = DBNull.Value
                    ' datumOvereni 
                    oCmd.Parameters.Add(New OleDbParameter("datum_overeni", OleDbType.Date)).Value = DBNull.Value

                    oCmd.ExecuteNonQuery()
                Else
                    _id = vId
                End If

            End Using
            oConn.Close()
        End Using
        Return vId

    End Function

    ''' <summary>
    ''' vkládá předplatitele do sledovaneho subjektu
    ''' </summary>
    ''' <param name="idPredplatitele">id predplatitele, kteremu se ma odeslat sledovany subjekt</param>
    ''' <param name="idSledovanehoSubjektu">id sledovaneho subjektu, jehoz se tato metoda tyka</param>
    ''' <remarks></remarks>
    Public Sub PridatKPredplatiteli(ByVal idPredplatitele As Integer, ByVal idSledovanehoSubjektu As Integer)


        Using oConn As New OleDbConnection(ConnectionKeeper.ConnString)
            oConn.Open()

            'Pokud je to Oracle
            If ConnectionKeeper.JeOracle Then
                Dim idObj As Object = Nothing
                'Zjistím, zda tato vazba je již v databázi
                Using oCmd As New OleDbCommand("SELECT id_predplatitel FROM ire_subjekty_predplatitele " & _
                    "WHERE id_predplatitel = ? AND id_sledovany_subjekt = ?", oConn)
                    ' id_predplatitel 
                    oCmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = idPredplatitele
                    ' id_sledovany_subjekt
                    oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = idSledovanehoSubjektu

                    ' ExecuteScalar returns Nothing when no row matches, and that is the
                    ' signal to insert the link.
                    idObj = oCmd.ExecuteScalar()
                End Using
                'Pokud vazba neexistuje
                If idObj Is Nothing Then
                    Using oCmd As New OleDbCommand("INSERT INTO ire_subjekty_predplatitele " & _
                        "(id_predplatitel, id_sledovany_subjekt) VALUES (?,?)", oConn)

                        oCmd.Parameters.Clear()
                        ' id_predplatitel
                        oCmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = idPredplatitele
                        ' id_sledovany_subjekt
                        oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = idSledovanehoSubjektu
                        oCmd.ExecuteNonQuery()
                    End Using
                End If

            Else
                Using oCmd As New OleDbCommand("IF NOT EXISTS(SELECT id_predplatitel FROM ire_subjekty_predplatitele " & _
                                "WHERE id_predplatitel =? AND id_sledovany_subjekt =?) " & _
                    "BEGIN INSERT INTO ire_subjekty_predplatitele " & _
                    "(id_predplatitel, id_sledovany_subjekt) VALUES (?,?) END", oConn)

                    oCmd.Parameters.Clear()
                    ' id_predplatitel
                    oCmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = idPredplatitele
                    ' id_sledovany_subjekt
                    oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = idSledovanehoSubjektu

                    ' The batch contains four ? placeholders, so both ids are bound a second
                    ' time for the INSERT. The names differ only for readability; binding is
                    ' positional.
                    oCmd.Parameters.Add(New OleDbParameter("iid_predplatitel", OleDbType.Integer)).Value = idPredplatitele
                    ' id_sledovany_subjekt
                    oCmd.Parameters.Add(New OleDbParameter("iid_sledovany_subjekt", OleDbType.Integer)).Value = idSledovanehoSubjektu

                    oCmd.ExecuteNonQuery()
                End Using

            End If

            oConn.Close()
        End Using

    End Sub

    ''' <summary>
    ''' vraci seznam predplatitelu na zaklade zadaneho sledovaneho subjektu
    ''' </summary>
    ''' <returns>seznam predplatitelu</returns>
    ''' <remarks></remarks>
    Public Function DejSeznamPredplatiteluSledovanehoSubjektu() As PredplatitelNotifikaciSeznam
        Dim vSeznam As New PredplatitelNotifikaciSeznam
        Dim vSQL As String
        vSQL = "SELECT p.id_predplatitel, ico, nazev, email, neaktivni, poznamka, typ_reportu, id_uziv, datum_odeslani_emailu FROM ire_predplatitel p"
        vSQL &= " JOIN ire_subjekty_predplatitele sp ON (p.id_predplatitel=sp.id_predplatitel) WHERE id_sledovany_subjekt=?"
        ' Subscribers are returned sorted by name.
        vSQL &= " ORDER BY nazev"
        Using oConn As New OleDbConnection(ConnectionKeeper.ConnString)
            oConn.Open()
            Using oCmd As New OleDbCommand(vSQL, oConn)
                'id_sledovany_subjekt
                oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = Me.Id()

                Using rdr As OleDbDataReader = oCmd.ExecuteReader()
                    With rdr
                        While .Read
                            Dim vDatumOdeslaniEmailu As Nullable(Of Date) = DbVal.ToNullDate(.Item("datum_odeslani_emailu"))

                            ' Columns are read by position 0 to 5, so the SELECT list order
                            ' must stay as it is. neaktivni counts as true when its numeric
                            ' value is greater than 0.
                            vSeznam.Add(New PredplatitelNotifikaci(CInt(rdr.Item(0)), rdr.Item(1).ToString, rdr.Item(2).ToString, _
                                    rdr.Item(3).ToString, IIf(Val(rdr.Item(4)) > 0, True, False), rdr.Item(5).ToString, _
                                    DbVal.ToInt(rdr.Item("typ_reportu")), DbVal.ToInt(rdr.Item("id_uziv")), vDatumOdeslaniEmailu _
                            ))
                        End While
                    End With
                End Using

            End Using
            oConn.Close()
        End Using
        Return vSeznam
    End Function

    ''' <summary>
    ''' Vymaze ze sledovaneho subjektu vazbu na predplatitele
    ''' </summary>
    ''' <param name="idSubjekt">id sledovaneho subjektu</param>
    ''' <param name="idPredplatitel">id predplatitele</param>
    ''' <remarks></remarks>
    Public Shared Sub VymazSledSubjektPredplatitele(ByVal idSubjekt As Integer, ByVal idPredplatitel As Integer)
        Dim vSQL As String
        vSQL = "DELETE ire_subjekty_predplatitele WHERE id_sledovany_subjekt = ? AND id_predplatitel = ?"
        Try
            Using oConn As New OleDbConnection(ConnectionKeeper.ConnString)
                oConn.Open()
                Using oCmd As New OleDbCommand(vSQL, oConn)
                    'id_sledovany_subjekt
                    oCmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = idSubjekt
                    ' id_predplatitel 
                    oCmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = idPredplatitel
                    oCmd.ExecuteNonQuery()
                End Using
                oConn.Close()
            End Using
        Catch ex As Exception
            Throw New Exception("Nastala výjimka při pokusu o vymaz z vazební tabulky u sledovaného subjektu s Id = " & idSubjekt.ToString & ": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
