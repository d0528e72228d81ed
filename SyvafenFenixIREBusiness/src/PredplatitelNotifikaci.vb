Imports System.Windows.Forms
Imports Syvafen.Fenix.SpolecneKlient

Public Class PredplatitelNotifikaci

	Private _Ico As String 'IČO v db definováno jako numeric(12,0)
	Public Property Id As Integer
	Public Enum EStavPredplatitele
		_Všichni_ = 0
		Aktivní = 1
		Neaktivní = 2
	End Enum

	Public Enum ETypReportu
		_Nezasílat = 0
		Jen_nalezené = 1
		Všechny = 2
		Jen_změny = 3
	End Enum

	Public Property Ico As String
		Get
			' Val turns an empty, non-numeric or zero value into 0, so a missing IČO stored as 0
			' in the numeric(12,0) column reads back as "". For example, "0", "000" and "" all
			' return "".
			If Val(_Ico) = 0 Then
				Return ""
			Else
				Return _Ico
			End If
		End Get
		Set(value As String)
			_Ico = value
		End Set
	End Property
	Public Property Nazev As String
	Public Property Email As String

	Public Property Neaktivni As Boolean

	Public Property Poznamka As String

	Public ReadOnly Property AktivniStr() As String
		Get
			Return IIf(Not Neaktivni, "Ano", "Ne").ToString
		End Get
	End Property

	Public Property TypReportu As ETypReportu
	Public Property UzivatelFenix As UzivatelFenix = Nothing
	Public ReadOnly Property LoginFx() As String
		Get
			If UzivatelFenix Is Nothing Then
				Return ""
			Else
				Return UzivatelFenix.Login
			End If
		End Get
	End Property

	'Datum odeslání posledního emailu. Bude se ukládat do DB
	'Bude se používat pro filtrování sledovaných subjektů, které se poslaly v minulém (posledním) emailu.
	Public Property DatumOdeslaniEmailu() As Nullable(Of DateTime)
	Public ReadOnly Property DatumOdeslaniEmailuStr() As String
		Get
			If Me.DatumOdeslaniEmailu Is Nothing Then
				Return Nothing
			End If
			Return Me.DatumOdeslaniEmailu.Value.ToString("d.M.yyyy H:mm")
		End Get
	End Property

	Private _sdledovaneSubjekty As SledovanySubjektList

	Public Property SledovaneSubjekty() As SledovanySubjektList
		Get
			Return _sdledovaneSubjekty
		End Get
		Set(ByVal Value As SledovanySubjektList)
			_sdledovaneSubjekty = Value
		End Set
	End Property


	Public Sub New()
	End Sub

	Public Sub New(pId As Integer, pIco As String, pNazev As String, pEmail As String, pNeaktivni As Boolean, pPoznamka As String, pTypReportu As ETypReportu,
				   pIdUzivatelFx As Integer, pDatumOdeslaniEmailu As Nullable(Of DateTime))
		Me.Id = pId
		' Writes the backing field directly. The getter still hides a zero IČO.
		Me._Ico = pIco
		Me.Nazev = pNazev
		Me.Email = pEmail
		Me.Neaktivni = pNeaktivni
		Me.Poznamka = pPoznamka
		Me.TypReportu = pTypReportu
		' Only IDs above zero create a user object, so LoginFx returns "" for 0 or negative IDs.
		' The object gets an empty second argument here, and LoginFx returns whatever
		' UzivatelFenix.Login holds.
		If pIdUzivatelFx > 0 Then Me.UzivatelFenix = New UzivatelFenix(pIdUzivatelFx, "")
		Me.DatumOdeslaniEmailu = pDatumOdeslaniEmailu
	End Sub

	''' <summary>
	''' Naplní hodnotu z DB podle zadaného ID předplatitele
	''' </summary>
	''' <param name="pIdPredplatitelNotifikaci">ID předplatitele</param>
	Public Sub New(pIdPredplatitelNotifikaci As Integer)
		NaplnDleId(pIdPredplatitelNotifikaci)
	End Sub

	''' <summary>
	''' Načte sledované subjekty předplatitele do SledovaneSubjekty
	''' </summary>
	Public Sub NactiSledovaneSubjekty()
		Me.SledovaneSubjekty = SledovanySubjektList.DejSeznamSledovanychSubjektuPredplatitele(Me.Id)
	End Sub

	''' <summary>
	''' Načte všechny data pro zadané ID předplatitele
	''' </summary>
	''' <param name="pIdPredplatitelNotifikaci"></param>
	Public Sub NaplnDleId(pIdPredplatitelNotifikaci As Integer)
		Dim strSQL As String =
			"SELECT ico, nazev, email, neaktivni, poznamka, typ_reportu, id_uziv, datum_odeslani_emailu FROM ire_predplatitel "
		strSQL += " WHERE id_predplatitel=?"
		Using cn = New OleDbConnection(ConnectionKeeper.ConnString)
			cn.Open()
			Using cmd = New OleDbCommand(strSQL, cn)
				cmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = pIdPredplatitelNotifikaci
				Using rdr As OleDbDataReader = cmd.ExecuteReader
					' If no row matches, the object keeps its previous values, including Id. If
					' several rows match, the last one wins.
					While rdr.Read()
						Me.Id = pIdPredplatitelNotifikaci
						Me._Ico = DbVal.ToStr(rdr("ico")) 'IČO v db definováno jako numeric(12,0)
						Me.Nazev = DbVal.ToStr(rdr("nazev"))
						Me.Email = DbVal.ToStr(rdr("email"))
						Me.Neaktivni = CInt(rdr("neaktivni")) > 0
						Me.Poznamka = DbVal.ToStr(rdr("poznamka"))
						Me.TypReportu = CType(DbVal.ToInt(rdr("typ_reportu")), ETypReportu)

						Dim idFx As Integer = DbVal.ToInt(rdr("id_uziv"))
						If idFx > 0 Then
							UzivatelFenix = New UzivatelFenix(idFx, "")
						Else
							UzivatelFenix = Nothing
						End If

						Me.DatumOdeslaniEmailu = DbVal.ToNullDate(rdr("datum_odeslani_emailu"))
					End While
				End Using
			End Using
			cn.Close()
		End Using
	End Sub

	''' <summary>
	''' Uloží předplatitele do db. Vrátí nový ID předplatitele
	''' </summary>
	''' <returns></returns>
	Public Function DbUlozit() As Integer

		Dim strSQL As String = ""
		Dim bylNovy As Boolean = False

		' Id above zero means update and anything else means insert. The same test is repeated
		' below to pick the ID, so both must stay in step.
		If Me.Id > 0 Then
			strSQL = "UPDATE ire_predplatitel SET ico = ?, nazev = ?, email = ?, neaktivni = ?, poznamka = ?, typ_reportu = ?, id_uziv = ?, datum_odeslani_emailu = ? "
			strSQL += "  WHERE id_predplatitel = ?"
		Else
			bylNovy = True
			strSQL = "INSERT INTO ire_predplatitel (ico, nazev, email, neaktivni, poznamka, typ_reportu, id_uziv, datum_odeslani_emailu, id_predplatitel) "
			strSQL += " VALUES(?, ?, ?,  ?, ?, ?, ?, ?, ?)"
		End If

		Dim lngId As Integer = -1
		Using cn = New OleDbConnection(ConnectionKeeper.ConnString)
			cn.Open()
			If Me.Id > 0 Then
				lngId = Me.Id
			Else
				' The next ID is taken on the same connection just before the insert.
				lngId = CInt(SpojeniDb.GetNextID("ire_predplatitel", "id_predplatitel", CType(cn, OleDbConnection), Nothing))
			End If

			Dim dtmOdeslaniEmailu As Object = DBNull.Value
			If Me.DatumOdeslaniEmailu IsNot Nothing Then
				dtmOdeslaniEmailu = CType(Me.DatumOdeslaniEmailu, DateTime)
			End If

			' OleDb binds "?" placeholders by position, not by name. id_predplatitel is last in
			' both the UPDATE and INSERT text, so one parameter list serves both statements. Keep
			' the order aligned with the SQL.
			Using cmd As New OleDbCommand(strSQL, cn)
				' Goes through the Ico getter, so a zero or blank IČO is stored as 0.
				cmd.Parameters.Add(New OleDbParameter("ico", OleDbType.Decimal)).Value = Val(Ico)  'IČO v db definováno jako numeric(12,0)
				cmd.Parameters.Add(New OleDbParameter("nazev", OleDbType.VarChar)).Value = Trim(Me.Nazev)
				cmd.Parameters.Add(New OleDbParameter("email", OleDbType.VarChar)).Value = Trim(Me.Email) & " " 'Pozor, vypnutý ořez prostoru
				cmd.Parameters.Add(New OleDbParameter("neaktivni", OleDbType.SmallInt)).Value = CShort(IIf(Me.Neaktivni, 1, 0))
				cmd.Parameters.Add(New OleDbParameter("poznamka", OleDbType.VarChar)).Value = Trim(Me.Poznamka) & " " 'Pozor, vypnutý ořez prostoru
				cmd.Parameters.Add(New OleDbParameter("typ_reportu", OleDbType.SmallInt)).Value = CShort(Me.TypReportu)
				Dim lngIdUzivFx As Integer = 0
				If Me.UzivatelFenix IsNot Nothing Then lngIdUzivFx = Me.UzivatelFenix.ID
				cmd.Parameters.Add(New OleDbParameter("id_uziv", OleDbType.Integer)).Value = lngIdUzivFx
				cmd.Parameters.Add(New OleDbParameter("datum_odeslani_emailu", OleDbType.Date)).Value = dtmOdeslaniEmailu
				cmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = lngId
				cmd.ExecuteNonQuery()
			End Using
			cn.Close()
		End Using

		' Only inserts are logged; updates write no event.
		If bylNovy Then
			UdalostList.ZapisUdalost("Byl vytvořen předplatitel notifikací: " & Me.Nazev & " " & Me.Ico, Udalost.ETypUdalosti.Správa_předplatitelů, Decimal.Zero, False)
		End If

		' Me.Id is not changed here. After saving a new subscriber, the caller must store the
		' returned ID, or the next call inserts again.
		Return lngId

	End Function

	''' <summary>
	''' Přidá sledovaný subjekt ke zvolenému předplatiteli. 
	'''     Nejdřív ho případně dohledá, pokud existuje tak použije jeho ID, pokud neexistuje tak vloží nový a vrátí jeho ID.
	''' </summary>
	''' <param name="subj">Přidávaný sledovaný subjekt</param>
	''' <returns>Vrací ID sjednoceného subjektu (shody přes IC, RC, datum narození, obchodní firmu)</returns>
	Public Function DbPridatSledovanySubjekt(ByVal subj As SledovanySubjekt) As Integer
		'Uloží, pokud existuje, sjednotí s existujícím sledovaným subjektem. Vrátí ID uloženého subjektu.
		Dim idSledovanySubjekt As Integer = subj.DbUlozNovyNeboNajdi()
		'Přidá na seznam sledovaných subjektů předplatitele
		subj.PridatKPredplatiteli(Me.Id, idSledovanySubjekt)
		Return idSledovanySubjekt
	End Function

	''' <summary>
	''' Odebere ze seznamu sledovaných subjektů předplatitele
	''' </summary>
	Public Sub DbVyjmoutSledovanySubjekt(ByVal subj As SledovanySubjekt)
		Dim strSQL As String = "DELETE ire_subjekty_predplatitele WHERE id_sledovany_subjekt = ? AND id_predplatitel = ?"

		Using cn = New OleDbConnection(ConnectionKeeper.ConnString)
			cn.Open()

			Using cmd As New OleDbCommand(strSQL, cn)
				cmd.Parameters.Add(New OleDbParameter("id_sledovany_subjekt", OleDbType.Integer)).Value = subj.Id
				cmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = Me.Id
				cmd.ExecuteNonQuery()
			End Using
			cn.Close()
		End Using

	End Sub

	''' <summary>
	''' Nastaví v db stav předplatitele na neaktivní nebo ho reaktivuje. Když je mu nastaveno datum deaktivace, pak nastaví, 
	''' ale pokud je mu nastaveno datum reaktivace, pak ho maže 
	''' </summary>
	''' <param name="reaktivovat">Pokud nastaveno na true, tak funkce provede reaktivaci</param>
	''' <returns></returns>
	Public Function DbDeaktivovat(Optional ByVal reaktivovat As Boolean = False) As PredplatitelNotifikaci

		' An unsaved subscriber (Id 0) is returned unchanged, with no prompt and no database
		' write.
		If Me.Id = 0 Then Return Me
		' Shows a modal message box, so this must run from the UI thread. DefaultButton2 makes
		' "No" the default, so pressing Enter does not confirm. Answering No leaves the database
		' untouched.
		If MsgBox("Opravdu chcete " & IIf(reaktivovat, "reaktivovat", "DEAKTIVOVAT").ToString & " předplatitele " & Me.Nazev & "?",
				  MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Pozor") = MsgBoxResult.No Then Return Me

		Using cn = New OleDbConnection(ConnectionKeeper.ConnString)
			cn.Open()
			Dim strSQL As String = "UPDATE ire_predplatitel SET neaktivni=? WHERE id_predplatitel=?"
			Using cmd = New OleDbCommand(strSQL, cn)
				cmd.Parameters.Add(New OleDbParameter("neaktivni", OleDbType.SmallInt)).Value = IIf(reaktivovat, 0, 1)
				cmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = Me.Id
				cmd.ExecuteNonQuery()
			End Using
			cn.Close()
		End Using

		' Reloads every field from the database. This refreshes Neaktivni, but any unsaved edits
		' on this object are discarded.
		Me.NaplnDleId(Me.Id)

		UdalostList.ZapisUdalost("Byl " & IIf(reaktivovat, "znovu aktivován", "deaktivován").ToString & " předplatitel notifikací: " & Me.Nazev & " " & Me.Ico,
								 Udalost.ETypUdalosti.Správa_předplatitelů, Decimal.Zero, False)

		Return Me

	End Function


	Public Sub DbUpdateDatumOdeslaniEmailu()
		Dim strSQL As String = "UPDATE ire_predplatitel SET datum_odeslani_emailu=? WHERE id_predplatitel=?"

		Dim objDatumOdeslaniEmailu As Object = DBNull.Value
		' Checked before any connection is opened. A missing date is written as NULL.
		If Me.Id <= 0 Then Throw New Exception("Chybná hodnota ID předplatitele " & Me.Nazev & " při aktualizaci zápisu hodnoty data odeslání emailu do DB.")
		If Me.DatumOdeslaniEmailu IsNot Nothing Then
			objDatumOdeslaniEmailu = CDate(Me.DatumOdeslaniEmailu)
		End If

		Using cn = New OleDbConnection(ConnectionKeeper.ConnString)
			cn.Open()
			Using cmd As New OleDbCommand(strSQL, cn)
				cmd.Parameters.Add(New OleDbParameter("datum_odeslani_emailu", OleDbType.Date)).Value = objDatumOdeslaniEmailu
				cmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = Me.Id
				cmd.ExecuteNonQuery()
			End Using
			cn.Close()
		End Using
	End Sub

	''' <summary>
	''' Vrací seznam subjektů (včetně posledního stavu) uložených k dannému předplatiteli
	''' </summary>
	''' <returns></returns>
	Public Function DejSeznamSledovanychSubjektu() As SledovanySubjektList
		Return SledovanySubjektList.DejSeznamSledovanychSubjektuPredplatitele(Me.Id)
	End Function
	''' <summary>
	''' Vrací seznam subjektů (včetně posledního stavu) uložených k dannému předplatiteli a stavu konkursu
	''' </summary>
	''' <param name="vStavKonkursu"></param>
	''' <returns></returns>
	Public Function DejSeznamSledovanychSubjektu(ByVal vStavKonkursu As StavKonkursu.EStavIsirFiltr, ByVal jakykolivZaznamVIsir As Boolean) As SledovanySubjektList
		Return SledovanySubjektList.DejSeznamSledovanychSubjektuPredplatitele(Me.Id, vStavKonkursu, jakykolivZaznamVIsir)
	End Function

	''' <summary>
	''' Vrací report sledovaných subjektů vhodný jako součást emailu
	''' </summary>
	''' <param name="pocetRadku">Vrací počet vráceny řádků (pro report s hlavičkou, ale bez poslední prázdné řádky pro odřádkování)</param>
	Public Function VytvoritReportSledovanychSubjektuProEmail_PlainText(ByRef pocetRadku As Integer) As String
		' Tab is the default separator. Semicolon is used only when the global email setting asks
		' for it.
		Dim sep As String = vbTab
		If Nastaveni.Globalni.EmailDataSeparator = Nastaveni.EEmailDataSeparator.Semicolon Then
			sep = ";"
		End If

		Dim report As String
		If Me.TypReportu = ETypReportu.Jen_změny Then
			report = "Přehled změn u sledovaných subjektů pro předplatitele notifikací: "
		Else
			report = "Sledované subjekty pro předplatitele notifikací: "
		End If
		report &= Me.Nazev & vbNewLine & "Report vytvořen: " & Now.ToString("dd.MM.yyyy HH:mm") & ", typ reportu: " & Me.TypReportu.ToString & vbNewLine _
			   & StrDup(70, "-") & vbNewLine

		' Always reloads from the database. SledovaneSubjekty, including any result of
		' FiltrujSubjektyProEmail, is not used here.
		Dim subjekty As SledovanySubjektList = SledovanySubjektList.DejSeznamSledovanychSubjektuPredplatitele(Me.Id)
		Dim jeUvedenaHlavicka As Boolean = False
		pocetRadku = 0

		For Each subj As SledovanySubjekt In subjekty
			' In "found only" mode, subjects whose insolvency state Id is 0 or less are left out.
			If Me.TypReportu = ETypReportu.Jen_nalezené AndAlso subj.StavKonkursu.Id <= 0 Then Continue For

			If Me.TypReportu = ETypReportu.Jen_změny Then
				' In "changes only" mode, a subject is skipped when its state began before the
				' last email was sent. With no send date recorded, every subject is listed.
				If DatumOdeslaniEmailu IsNot Nothing AndAlso DatumOdeslaniEmailu > subj.StavOd Then Continue For

				' The header is written once, just before the first data row. With no matching
				' subjects, the report holds only the title lines and pocetRadku stays 0.
				If Not jeUvedenaHlavicka Then
					report &= "IČO" & sep & "RČ" & sep & "Narození" & sep & "Název" & sep & "Stav" & sep & "Stav od" & sep & "Ověřeno" &
						   sep & "Stav předchozí" & sep & "Stav předchozí od" & vbNewLine
					jeUvedenaHlavicka = True
				End If

				With subj
					report &= .IcoSubjektu & sep & .RcSubjektu & sep & .DatumNarozeniStr & sep & .NazevSubjektuUplny & sep _
						   & .StavKonkursuStr & sep & .StavOd.ToString & sep & subj.DatumOvereni & sep & .StavKonkursuPredchoziStr & sep & .StavOdPredchozi _
						   & vbNewLine
				End With
				' pocetRadku counts data rows only; the header is not included.
				pocetRadku += 1
			Else
				If Not jeUvedenaHlavicka Then
					report &= "IČO" & sep & "RČ" & sep & "Narození" & sep & "Název" & sep & "Stav" & sep & "Stav od" & sep & "Ověřeno" _
						   & vbNewLine
					jeUvedenaHlavicka = True
				End If
				With subj
					report &= .IcoSubjektu & sep & .RcSubjektu & sep & .DatumNarozeniStr & sep & .NazevSubjektuUplny & sep _
						   & .StavKonkursuStr & sep & .StavOd.ToString & sep & subj.DatumOvereni _
						   & vbNewLine
				End With
				pocetRadku += 1
			End If

		Next

		Return report
	End Function



	''' <summary>
	''' Items are login strings only, sorted by login. When the "(neurčeno)" placeholder is added,
	''' every login's index shifts by one.
	''' </summary>
	Public Shared Sub NaplnUzivateleFenix(ByVal cbo As ComboBox, ByVal vcetneNeurceno As Boolean)
		cbo.Items.Clear()

		If vcetneNeurceno Then
			cbo.Items.Add("(neurčeno)")
		End If

		Dim strSQL As String = "SELECT login_uziv, id_uziv FROM uzivatel ORDER BY login_uziv"

		Using cn = New OleDbConnection(ConnectionKeeper.ConnString)
			cn.Open()
			Using cmd = New OleDbCommand(strSQL, cn)
				Using rdr As OleDbDataReader = cmd.ExecuteReader
					While rdr.Read()
						cbo.Items.Add(Trim(rdr(0).ToString))
					End While
				End Using
			End Using
			cn.Close()
		End Using
	End Sub

#Region "Filtrování změn od minulého emailu - cesta Filtr"
	''' <summary>
	''' Filtruje subjekty, které se zobrazí v emailu ve stylu jak to bylo původně. Výsledek uloží do SledovaneSubjekty.
	''' </summary>
	Public Sub FiltrujSubjektyProEmail()
		' Collects the subjects to hide first and removes them in a second pass, not inside the
		' loop that enumerates the same list.
		Dim subjektyProEmail As New SledovanySubjektList
		'Pokud subjekty v předplatiteli ještě nejsou naplněné, tak je načteme.
		If Me.SledovaneSubjekty Is Nothing Then Me.NactiSledovaneSubjekty()

		If SledovaneSubjekty.Count > 0 Then
			For Each subj As SledovanySubjekt In SledovaneSubjekty
				' Jen_nalezené hides subjects without an insolvency state. Jen_změny hides those
				' whose state began before the last email. Other report types leave the list
				' unchanged.
				If Me.TypReportu = ETypReportu.Jen_nalezené AndAlso subj.StavKonkursu.Id <= 0 Then
					subjektyProEmail.Add(subj)
				ElseIf Me.TypReportu = ETypReportu.Jen_změny Then
					If DatumOdeslaniEmailu IsNot Nothing AndAlso DatumOdeslaniEmailu > subj.StavOd Then
						subjektyProEmail.Add(subj)
					End If
				End If
			Next
			For Each subj As SledovanySubjekt In subjektyProEmail
				SledovaneSubjekty.Remove(subj)
			Next
			' Only the temporary list is cleared; the removed subjects stay out of
			' SledovaneSubjekty.
			subjektyProEmail.Clear()
		End If
	End Sub
#End Region

End Class
