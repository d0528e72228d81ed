' Represents one debtor from poh_dluznik together with its insolvency register state from
' poh_dluznik_ire, and checks that debtor against the ISIR web service. An instance is filled
' either from values a caller has already read, or by NaplnSeDleId, and its addresses are read
' from poh_adr_dluznik only when Adresy is first used. OveritVIsir searches by ICO or birth
' number, or else by name and birth date, keeps the raw answer in _lastIsirData and passes it to
' OveritVIsir_ZpracovatData. That method matches the records, persists the state through
' NastavStavDleIsir and logs events through UdalostList; NastavStavDleIsir rewrites the debtor's
' register row and also updates the matching watched subject when one exists.
Imports Syvafen.Fenix.IRE.Business.WsIsir2.isirWsCuzkData
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient

Public Class Dluznik

    ''' <summary>
    ''' Activity filter for DluznikList. _Všechny (-1) turns the filter off, and the other values
    ''' are compared directly with the akt_dluznik column.
    ''' </summary>
    Public Enum EFiltrStav
        _Všechny = -1
        Aktivní = 1
        Neaktivní = 0
    End Enum

    ''' <summary>
    ''' Values equal the typ_dluz column: 0 is a legal person, whose Cislo is an ICO, and 1 is a
    ''' natural person, whose Cislo is a birth number. _Všechny is used only as a "no filter" value
    ''' in DluznikList.
    ''' </summary>
    Public Enum ETypDluznika
        _Všechny = -1
        Právnická = 0
        Fyzická = 1
    End Enum

    ''' <summary>
    ''' Chosen per check in OveritVIsir_ZpracovatData: by IC when Ico is filled, else by birth
    ''' number when RodneCislo is filled, else by birth date plus name and address.
    ''' </summary>
    Private Enum EZpusobPorovnani
        PodleIc = 0
        PodleRc = 1
        PodleDataNarozeni = 3
    End Enum

    Private _Id As Integer
    ''' <summary>
    ''' Holds either the ICO or the birth number, depending on _TypDluz; Ico and RodneCislo each
    ''' return it only for their own type.
    ''' </summary>
    Private _Cislo As String
    Private _Jmeno As String
    Private _Prijmeni As String
    Private _TitulPred As String
    Private _TitulZa As String
    Private _DatumNarozeni As Nullable(Of Date)
    Private _Aktivni As Boolean
    Private _TypDluz As ETypDluznika
    ''' <summary>
    ''' Stored state and its date from poh_dluznik_ire; both are empty or default when the debtor
    ''' has no row there.
    ''' </summary>
    Private _StavIsir As StavKonkursu.EStavIsir
    Private _StavIsirOd As Nullable(Of Date)
    ''' <summary>
    ''' Nothing means not loaded yet; after the first read of Adresy it holds the cached list, which
    ''' may be empty.
    ''' </summary>
    Private _Adresy As List(Of Adresa) = Nothing
    ''' <summary>
    ''' Raw answer of the last OveritVIsir call. It is cleared at the start of each call, so Nothing
    ''' afterwards means that no request was sent or that the transfer failed.
    ''' </summary>
    Private _lastIsirData As WsIsir2.isirWsCuzkData() = Nothing
    Private _pocetRekurzi As Integer = 0

    ''' <summary>
    ''' Takes values already read from the database, as DluznikList does; addresses are not loaded
    ''' here.
    ''' </summary>
    Public Sub New(ByVal vId As Integer, ByVal vCislo As String, ByVal vJmeno As String, ByVal vPrijmeni As String, ByVal vTitulPred As String, ByVal vTitulZa As String,
                   ByVal vDatumNarozeni As Nullable(Of Date), ByVal vAktivni As Boolean, ByVal vTypDluz As ETypDluznika, ByVal vStavIsir As StavKonkursu.EStavIsir, ByVal vStavIsirOd As Nullable(Of Date))
        _Id = vId
        _Cislo = vCislo
        _Jmeno = vJmeno
        _Prijmeni = vPrijmeni
        _TitulPred = vTitulPred
        _TitulZa = vTitulZa
        _DatumNarozeni = vDatumNarozeni
        _Aktivni = vAktivni
        _TypDluz = vTypDluz
        _StavIsir = vStavIsir
        _StavIsirOd = vStavIsirOd
    End Sub

    ''' <summary>
    ''' When no row matches vId the fields keep their defaults, so Id stays 0; DejDluznika relies on
    ''' that.
    ''' </summary>
    Public Sub New(ByVal vId As Integer)
        NaplnSeDleId(vId)
    End Sub


    Public ReadOnly Property Id As Integer
        Get
            Return _Id
        End Get
    End Property

    Public ReadOnly Property RodneCislo As String
        Get
            ' Returns Cislo only for a natural person and an empty string for a legal person.
            Return IIf(_TypDluz = ETypDluznika.Fyzická, _Cislo, "").ToString
        End Get
    End Property

    Public ReadOnly Property Ico As String
        Get
            ' A missing number yields an empty string, so callers can test it with
            ' String.IsNullOrEmpty.
            If _Cislo Is Nothing Then
                Return String.Empty
            End If
            Return IIf(_TypDluz = ETypDluznika.Právnická, _Cislo, "").ToString
        End Get
    End Property
    Public ReadOnly Property Cislo As String
        Get
            Return _Cislo
        End Get
    End Property

    Public ReadOnly Property Jmeno As String
        Get
            Return _Jmeno
        End Get
    End Property

    Public ReadOnly Property Prijmeni As String
        Get
            Return _Prijmeni
        End Get
    End Property

    Public ReadOnly Property TitulPred As String
        Get
            Return _TitulPred
        End Get
    End Property

    Public ReadOnly Property TitulZa As String
        Get
            Return _TitulZa
        End Get
    End Property

    Public ReadOnly Property DatumNarozeni As Nullable(Of Date)
        Get
            Return _DatumNarozeni
        End Get
    End Property

    Public ReadOnly Property DatumNarozeniStr As String
        Get
            If _DatumNarozeni.HasValue Then
                Return _DatumNarozeni.Value.ToShortDateString
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property Aktivni As Boolean
        Get
            Return _Aktivni
        End Get
    End Property

    Public ReadOnly Property TypDluz As ETypDluznika
        Get
            Return _TypDluz
        End Get
    End Property

    Public ReadOnly Property StavIsir As StavKonkursu.EStavIsir
        Get
            Return _StavIsir
        End Get
    End Property

    Public ReadOnly Property StavIsirStr As String
        Get
            ' The __ member (no stored row, as set by DluznikList) is shown as empty text; any
            ' other state is shown by its enum name.
            Return IIf(_StavIsir = StavKonkursu.EStavIsir.__, "", _StavIsir.ToString).ToString
        End Get
    End Property

    Public ReadOnly Property StavIsirOd As Nullable(Of Date)
        Get
            Return _StavIsirOd
        End Get
    End Property

    Public ReadOnly Property StavIsirOdStr As String
        Get
            ' Formats as day.month.year hour:minutes without leading zeros, and returns Nothing,
            ' not an empty string, when no date is stored.
            If StavIsirOd.HasValue Then
                Return StavIsirOd.Value.ToString("d.M.yyyy H:mm")
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property DatumOvereni As Nullable(Of Date)
        Get
            ' The date stored with the state is the moment of the last check
            ' (OveritVIsir_ZpracovatData passes Now), so it serves as the verification date.
            Return StavIsirOd
        End Get
    End Property

    Public ReadOnly Property DatumOvereniStr As String
        Get
            If DatumOvereni.HasValue Then
                Return DatumOvereni.Value.ToString("d.M.yyyy H:mm")
            Else
                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property Nazev As String
        Get
            ' Surname first, then the first name; this is the text used in every logged event.
            Return _Prijmeni + " " + _Jmeno
        End Get
    End Property

    Public ReadOnly Property Adresy As List(Of Adresa)
        Get
            ' On the first read a separate connection is opened and DejAdresy fills the cache.
            ' DejAdresy returns a list even when there are no rows, so an empty result is also
            ' cached and not queried again.
            If _Adresy Is Nothing Then
                'Nově zjištěno dodatečně
                Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
                    conn.Open()
                    Using dbComm As OleDbCommand = New OleDbCommand("", conn)
                        _Adresy = DejAdresy(dbComm)
                    End Using
                End Using
            End If
            Return _Adresy
        End Get
    End Property

    Public ReadOnly Property LastIsirData As WsIsir2.isirWsCuzkData()
        Get
            Return _lastIsirData
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored state date, or Date.MinValue when the debtor was never checked, which
    ''' sorts before any real date.
    ''' </summary>
    Public Function DejPosledniDatumOvereni() As Date
        If DatumOvereni.HasValue Then
            Return DatumOvereni.Value
        Else
            If StavIsirOd.HasValue Then
                Return StavIsirOd.Value
            Else
                Return Date.MinValue
            End If
        End If
    End Function

    ''' <summary>
    ''' The LEFT JOIN keeps debtors that have no register row; their columns 9 and 10 come back as
    ''' DBNull. Reader indexes 0 to 10 follow the order of the SELECT list.
    ''' </summary>
    Public Sub NaplnSeDleId(ByVal vId As Integer)
        Dim sqlComm As String = "SELECT dluznik, cis_dluz, jmeno, prijmeni, titul_pred, titul_za, narozeni, akt_dluznik, typ_dluz, "
        sqlComm += "insolvencni_rejstrik_stav, insolvencni_rejstrik_datum FROM poh_dluznik d "
        sqlComm += " LEFT JOIN poh_dluznik_ire i ON (d.dluznik=i.id_dluznik) "

        sqlComm += " WHERE dluznik = ?"
        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open()
            Using dbComm As OleDbCommand = New OleDbCommand(sqlComm, conn)
                Dim par As OleDbParameter
                par = dbComm.Parameters.Add(New OleDbParameter("dluznik", OleDbType.Integer))
                par.Value = vId
                Using dbReader As OleDbDataReader = dbComm.ExecuteReader
                    With dbReader
                        ' Any row overwrites the fields. When no row is found the fields are left
                        ' as they were.
                        While .Read
                            _Id = DbVal.ToInt(.Item(0))
                            _Cislo = DbVal.ToStr(.Item(1))
                            _Jmeno = DbVal.ToStr(.Item(2))
                            _Prijmeni = DbVal.ToStr(.Item(3))
                            _TitulPred = DbVal.ToStr(.Item(4))
                            _TitulZa = DbVal.ToStr(.Item(5))
                            _DatumNarozeni = DbVal.ToNullDate(.Item(6))
                            ' Any positive akt_dluznik value counts as active.
                            _Aktivni = DbVal.ToShort(.Item(7)) > 0
                            _TypDluz = CType(DbVal.ToShort(.Item(8)), ETypDluznika)
                            ' A missing register row maps to NEZJIŠTĚNO here, whereas DluznikList
                            ' maps the same case to __.
                            If dbReader.Item(9) Is System.DBNull.Value Then
                                _StavIsir = StavKonkursu.EStavIsir.NEZJIŠTĚNO
                            Else
                                _StavIsir = DbVal.ToShort(.Item(9))
                            End If
                            _StavIsirOd = DbVal.ToNullDate(.Item(10))
                        End While
                    End With
                End Using
            End Using
            conn.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Returns NEZJIŠTĚNO without calling the service when there is not enough data to search. That
    ''' is the case for a legal person without an ICO, or when there is no ICO and no birth number
    ''' and the debtor is not a natural person or lacks a birth date, first name or surname.
    ''' </summary>
    Public Function OveritVIsir() As StavKonkursu.EStavIsir
        Dim vysledek As StavKonkursu.EStavIsir = StavKonkursu.EStavIsir.NEZJIŠTĚNO
        _lastIsirData = Nothing
        If Me.TypDluz = Dluznik.ETypDluznika.Právnická And String.IsNullOrEmpty(Me.Ico) Then
            Return vysledek
        ElseIf String.IsNullOrEmpty(Me.Ico) And String.IsNullOrEmpty(Me.RodneCislo) AndAlso (Not (Me.TypDluz = ETypDluznika.Fyzická) _
            Or String.IsNullOrEmpty(Me.DatumNarozeniStr) Or String.IsNullOrEmpty(Me.Jmeno) Or String.IsNullOrEmpty(Me.Prijmeni)) Then
            Return vysledek
        End If
        ' Without ICO or birth number, the search uses surname, first name and the birth date
        ' parsed back from its short-date text in the current culture.
        If String.IsNullOrEmpty(Me.Ico) And String.IsNullOrEmpty(Me.RodneCislo) Then
            Dim d As Date = Me.DatumNarozeniStr
            _lastIsirData = WsIsirCuzkComm.Instance.GetIsirWsCuzkData(Me.Prijmeni, Me.Jmeno, d)
        Else
            ' Only one of Ico and RodneCislo is non-empty for a given type, so the service gets
            ' the identifier that fits the debtor.
            _lastIsirData = WsIsirCuzkComm.Instance.GetIsirWsCuzkData(Me.Ico, Me.RodneCislo)
        End If
        If Not _lastIsirData Is Nothing Then   '0 je OK, Nothing je chyba, Nothing využit na indikaci chyby v přenosu
            ' An empty array is a valid answer, meaning no record, and is processed; Nothing ends
            ' the check without any database write.
            Return OveritVIsir_ZpracovatData(_lastIsirData)
        Else
            Return vysledek
        End If
    End Function

    ''' <summary>
    ''' Walks the records from last to first and stops at the first one that matches, so the state
    ''' is taken from the highest-index matching record. The matched state is written to the
    ''' database and logged, and the numeric state is returned.
    ''' </summary>
    Private Function OveritVIsir_ZpracovatData(ByVal dataIsir() As WsIsir2.isirWsCuzkData) As StavKonkursu.EStavIsir
        Dim vysledek As StavKonkursu.EStavIsir = StavKonkursu.EStavIsir.NEZJIŠTĚNO
        Dim idStavu As Integer = 0
        Dim bylNalezenSeznam As Boolean = False
        Dim naleznenaAdresaNestejna As Boolean = False
        If dataIsir Is Nothing Then
            Return vysledek
        End If
        Dim zpusobPorovnani As EZpusobPorovnani = EZpusobPorovnani.PodleIc
        If dataIsir.Length >= 1 Then
            If Not String.IsNullOrEmpty(Ico) Then
                zpusobPorovnani = EZpusobPorovnani.PodleIc
            ElseIf Not String.IsNullOrEmpty(RodneCislo) Then
                zpusobPorovnani = EZpusobPorovnani.PodleRc
            Else
                zpusobPorovnani = EZpusobPorovnani.PodleDataNarozeni
            End If


            For i As Integer = dataIsir.Length - 1 To 0 Step -1
                ' Reset for each record, so after the loop it reflects only the match of the last
                ' record examined.
                bylNalezenSeznam = False
                Dim isirData As WsIsir2.isirWsCuzkData = dataIsir(i)
                If zpusobPorovnani = EZpusobPorovnani.PodleIc Then
                    If Not String.IsNullOrEmpty(isirData.ic) Then
                        bylNalezenSeznam = (Me.Ico = isirData.ic)
                    End If
                ElseIf zpusobPorovnani = EZpusobPorovnani.PodleRc Then
                    If Not String.IsNullOrEmpty(isirData.rc) Then
                        ' Slashes are removed from the service's birth number before comparing,
                        ' e.g. "123456/7890" becomes "1234567890", so the stored number must have
                        ' none.
                        bylNalezenSeznam = (Me.RodneCislo = Replace(isirData.rc, "/", ""))
                    End If
                Else
                    ' Both dates are formatted as current-culture short dates and compared as
                    ' text. Names are compared ignoring case, and a record that matches on person
                    ' is accepted only if its address also matches.
                    Dim datumNarozeniIsir As String = FormatDateTime(isirData.datumNarozeni, DateFormat.ShortDate)
                    If String.Compare(Me.DatumNarozeniStr, datumNarozeniIsir) = 0 AndAlso String.Compare(Me.Prijmeni, isirData.nazevOsoby, True) = 0 AndAlso String.Compare(Me.Jmeno, isirData.jmeno, True) = 0 Then
                        bylNalezenSeznam = OveritVIsir_PorovnatAdresu(isirData)
                        ' Set only when a record matched on person but not on address. It stays
                        ' set through the later records unless one of them fully matches, which
                        ' ends the loop.
                        naleznenaAdresaNestejna = Not bylNalezenSeznam
                        If bylNalezenSeznam Then
                            naleznenaAdresaNestejna = False
                        Else
                            Dim idTmpStavu As Integer = StavKonkursuList.DejIdStavuDleStavu(isirData.druhStavKonkursu)
                            UdalostList.ZapisUdalost(String.Format("U plátce <{0}> zjištěn, podle data narození, nejednoznačný záznam v ISIR (adresa) ({1}, {2}, {3}, {4}, {5}, {6}, {7}).", Nazev, CType(idTmpStavu, StavKonkursu.EStavIsir), isirData.datumNarozeni, isirData.nazevOsoby, isirData.jmeno, isirData.mesto, isirData.ulice, isirData.cisloPopisne), Udalost.ETypUdalosti.Zjištěn_záznam_v_ISIR, 0D, False)
                        End If
                    End If
                End If
                If bylNalezenSeznam Then
                    ' Converts the service's proceeding state into the local state id before
                    ' storing it, with the detail URL and the current time.
                    idStavu = StavKonkursuList.DejIdStavuDleStavu(isirData.druhStavKonkursu)
                    NastavStavDleIsir(idStavu, isirData.urlDetailRizeni, Now)
                    UdalostList.ZapisUdalost("U plátce <" + Nazev + "> zjištěn záznam v ISIR (" + CType(idStavu, StavKonkursu.EStavIsir).ToString + ")", Udalost.ETypUdalosti.Zjištěn_záznam_v_ISIR, 0D, False)
                    Exit For
                End If
            Next
            ' Some record matched on person but none on address, so Nejednoznačné is stored.
            ' idStavu becomes 101, which also skips the NEZJIŠTĚNO reset below and is what gets
            ' returned and logged.
            If Not bylNalezenSeznam And naleznenaAdresaNestejna Then
                idStavu = 101
                NastavStavDleIsir(StavKonkursu.EStavIsir.Nejednoznačné, Nothing, Now)
            End If
        ElseIf dataIsir.Length = 0 Then
            ' An empty result stores NEMÁ_ZÁPIS. idStavu stays 0, but the next step skips an
            ' empty result.
            NastavStavDleIsir(StavKonkursu.EStavIsir.NEMÁ_ZÁPIS, Nothing, Now)
        End If
        ' Me.StavIsir is still the state loaded before this check. When a non-empty result had
        ' no match and that state was positive, NEZJIŠTĚNO is stored.
        If (idStavu = 0) And (Me.StavIsir > 0) And (dataIsir.Length > 0) Then
            NastavStavDleIsir(StavKonkursu.EStavIsir.NEZJIŠTĚNO, Nothing, Now)
        End If
        ' The return value is idStavu and can differ from what was stored. For an empty result,
        ' NEMÁ_ZÁPIS is stored but the state with value 0 is returned.
        vysledek = CType(idStavu, StavKonkursu.EStavIsir)
        UdalostList.ZapisUdalost("Plátce <" + Nazev + "> ověřen v ISIR (" + CType(idStavu, StavKonkursu.EStavIsir).ToString + ")", Udalost.ETypUdalosti.Ověření_v_ISIR, 0D, False)
        Return vysledek
    End Function

    ''' <summary>
    ''' Returns True when some stored address has the same city, house number and postal code as the
    ''' ISIR record (case-insensitive, with spaces removed from postal codes, e.g. "110 00" equals
    ''' "11000"). The street is also compared only when ISIR gives one that differs from the city.
    ''' </summary>
    Private Function OveritVIsir_PorovnatAdresu(ByVal zaznam As WsIsir2.isirWsCuzkData) As Boolean
        Dim vysledek As Boolean = False
        Dim isirUlice As Boolean = False
        ' Without a city, house number and postal code from ISIR there is nothing to compare; the
        ' case is logged and False is returned.
        If Not String.IsNullOrEmpty(zaznam.mesto) AndAlso Not String.IsNullOrEmpty(zaznam.cisloPopisne) AndAlso Not String.IsNullOrEmpty(zaznam.psc) Then
            If Not String.IsNullOrEmpty(zaznam.ulice) AndAlso (String.Compare(zaznam.mesto, zaznam.ulice, True) <> 0) Then
                isirUlice = True
            End If
            ' The first read of Adresy opens a database connection and loads the addresses.
            Dim adresy As List(Of Adresa) = Me.Adresy
            If Not adresy Is Nothing AndAlso adresy.Count > 0 Then
                Dim fensPsc As String = Nothing
                Dim isirPsc As String = Nothing
                For Each adr As Adresa In adresy
                    If Not String.IsNullOrEmpty(adr.Misto) AndAlso Not String.IsNullOrEmpty(adr.CisloDomovni) AndAlso Not String.IsNullOrEmpty(adr.PSC) Then
                        ' When a street is required, stored addresses without a street are skipped
                        ' rather than counted as a match.
                        If Not isirUlice Or (isirUlice AndAlso Not String.IsNullOrEmpty(adr.Ulice)) Then
                            fensPsc = adr.PSC.Replace(" ", "")
                            isirPsc = zaznam.psc.Replace(" ", "")
                            If String.Compare(zaznam.mesto, adr.Misto, True) = 0 AndAlso String.Compare(zaznam.cisloPopisne, adr.CisloDomovni, True) = 0 AndAlso String.Compare(isirPsc, fensPsc, True) = 0 Then
                                If Not isirUlice Or (isirUlice AndAlso String.Compare(zaznam.ulice, adr.Ulice, True) = 0) Then
                                    Return True
                                End If
                            End If
                        End If
                    End If
                Next
            Else
                UdalostList.ZapisUdalost(String.Format("Plátci <{0}> není nastavena žádná adresa.", Nazev), Udalost.ETypUdalosti.Zjištěn_záznam_v_ISIR, 0D, False)
            End If
        Else
            UdalostList.ZapisUdalost(String.Format("Pro plátce <{0}> služba ISIR nevrátila jeho adresu.", Nazev), Udalost.ETypUdalosti.Zjištěn_záznam_v_ISIR, 0D, False)
        End If
        Return vysledek
    End Function

    ''' <summary>
    ''' Writes the debtor's own register row first, then updates the watched subject of type
    ''' Plátce_poh for the same id only when one exists (Id &gt; 0), passing it the detail URL as
    ''' well.
    ''' </summary>
    Private Sub NastavStavDleIsir(ByVal stavKonkursu As StavKonkursu.EStavIsir, ByVal urlDetailRizeni As String, ByVal datum As Date)
        NastavDbStavDleIsir(stavKonkursu, datum)
        Dim sledovanySub As SledovanySubjekt = New SledovanySubjekt(Me.Id, SledovanySubjekt.ETypExtSubjektu.Plátce_poh)
        If sledovanySub IsNot Nothing AndAlso sledovanySub.Id > 0 Then
            sledovanySub.NastavDbStavDleIsir(stavKonkursu, urlDetailRizeni, datum)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the debtor's register row: it deletes any existing row and inserts a new one with
    ''' the given state and date. Any database error is rethrown as a new exception with a Czech
    ''' message and the original as the inner exception.
    ''' </summary>
    Friend Sub NastavDbStavDleIsir(ByVal stavKonkursu As StavKonkursu.EStavIsir, ByVal datum As Date)
        Dim sqlComDelete As String = "DELETE poh_dluznik_ire WHERE id_dluznik = ?"
        Try
            Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
                conn.Open()
                Using dbComm As OleDbCommand = New OleDbCommand(sqlComDelete, conn)
                    Dim par As OleDbParameter
                    par = dbComm.Parameters.Add(New OleDbParameter("id_dluznik", OleDbType.Integer))
                    par.Value = Me.Id
                    dbComm.ExecuteNonQuery()
                    ' The id parameter added for the DELETE stays first and binds to the first ?.
                    ' OleDb binds parameters by position, so the order of the Add calls must
                    ' follow the column order of the INSERT.
                    dbComm.CommandText = "INSERT INTO poh_dluznik_ire (id_dluznik, insolvencni_rejstrik_stav, insolvencni_rejstrik_datum) VALUES (?, ?, ?)"
                    par = dbComm.Parameters.Add(New OleDbParameter("insolvencni_rejstrik_stav", OleDbType.Integer))
                    par.Value = CInt(stavKonkursu)
                    par = dbComm.Parameters.Add(New OleDbParameter("insolvencni_rejstrik_datum", OleDbType.Date))
                    par.Value = datum
                    dbComm.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            Throw New Exception("Nastala chyba při nastavení stavu plátce pohledávek dle ISIR do DB: " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reuses the caller's command, whose connection must be open, and overwrites its CommandText.
    ''' Each address id read is passed to the Adresa constructor together with True.
    ''' </summary>
    Private Function DejAdresy(ByVal cmd As OleDbCommand) As List(Of Adresa)
        Dim seznam As New List(Of Adresa)
        cmd.CommandText = "SELECT adresa FROM poh_adr_dluznik WHERE dluznik=" & Me._Id
        Using reader As OleDbDataReader = cmd.ExecuteReader
            With reader
                While .Read
                    seznam.Add(New Adresa(CInt(.Item(0)), True))
                End While
            End With
        End Using
        Return seznam
    End Function

    ''' <summary>
    ''' Runs the same query as DejAdresy on its own connection, for callers that have only a debtor
    ''' id and no instance.
    ''' </summary>
    Friend Shared Function NactiAdresyDluznika(ByVal idDluznika As Integer) As List(Of Adresa)
        Dim adresy As New List(Of Adresa)
        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open()
            Using cmd As OleDbCommand = New OleDbCommand("", conn)
                cmd.CommandText = "SELECT adresa FROM poh_adr_dluznik WHERE dluznik=" & idDluznika
                Using reader As OleDbDataReader = cmd.ExecuteReader
                    While reader.Read
                        adresy.Add(New Adresa(CInt(reader(0)), True))
                    End While
                End Using
            End Using
        End Using
        Return adresy
    End Function


    ''' <summary>
    ''' Returns Nothing when no debtor with that id exists, detected by the Id that the loading
    ''' constructor leaves at 0.
    ''' </summary>
    Public Shared Function DejDluznika(ByVal idDluznika As Integer) As Dluznik
        Dim dluznik As Dluznik = New Dluznik(idDluznika)
        If dluznik IsNot Nothing AndAlso dluznik.Id = 0 Then
            dluznik = Nothing
        End If
        Return dluznik
    End Function

End Class
