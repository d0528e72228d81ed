' Brings the module's database schema up to date by probing for tables and columns and creating or
' altering whatever is missing, then seeding the bankruptcy-state lookup table.
' OveritUpravitStruktury drives every step in a fixed order: tables are created before columns are
' added to them, and the lookup table is filled before the extra state 101 is inserted. Each
' helper opens its own connection from ConnectionKeeper.ConnString. The stored ConnectionInfo only
' chooses between SQL Server syntax and the parenthesized ADD/MODIFY syntax used for the other
' provider. Existence is tested with zero-row queries, and any exception they raise counts as
' "missing".
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient


Public Class DatabaseChecker

    ''' <summary>
    ''' Set on every call of OveritUpravitStruktury and read only for its Provider value. Because it
    ''' is shared, the most recent call's connection info decides the syntax for all later checks.
    ''' </summary>
    Private Shared ci As Syvafen.Fenix.SpolecneKlient.SpojeniDb.ConnectionInfo

    ''' <summary>
    ''' Private so the class cannot be instantiated; every member is Shared.
    ''' </summary>
    Private Sub New()
        'prazdny konstruktor
    End Sub

    ''' <summary>
    ''' overi databazove struktury modulu a chybejici tabulky, sloupce a data zalozi nebo upravi
    ''' </summary>
    ''' <param name="connInfo">informace o databazovem pripojeni</param>
    ''' <remarks></remarks>
    Public Shared Sub OveritUpravitStruktury(ByVal connInfo As Syvafen.Fenix.SpolecneKlient.SpojeniDb.ConnectionInfo)
        Dim DbName As String
        ' Must be assigned before any provider branch below reads ci.Provider.
        ci = connInfo

        DbName = "ire_udalost"
        ' The first six tables are created from embedded resource scripts; the remaining tables
        ' are created from inline DDL.
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript(My.Resources.ire_udalost)
        End If
        DbName = "ire_vec"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript(My.Resources.ire_vec)
        End If
        DbName = "ire_poznamkaXSD"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript(My.Resources.ire_poznamkaXSD)
        End If
        DbName = "ire_osoba"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript(My.Resources.ire_osoba)
        End If
        DbName = "ire_cis_udalost"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript(My.Resources.ire_cis_udalost)
        End If
        DbName = "ire_adresa"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript(My.Resources.ire_adresa)
        End If
        DbName = "ire_aktualizace"
        If Not ExistujeTabulka(DbName) Then
            ' The table and its index are created together, but only when the table probe fails,
            ' so an existing table without the index is left alone.
            VykonejSkript("CREATE TABLE ire_aktualizace(datum_cas datetime NOT NULL, last_id int NOT NULL)")
            VykonejSkript("CREATE INDEX ix_ire_aktualizace_id ON ire_aktualizace (last_id)")
        End If
        DbName = "ire_predplatitel"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript("CREATE TABLE ire_predplatitel(id_predplatitel int NOT NULL," & vbTab & _
                   "ico decimal(10, 0) NOT NULL," & _
                   "nazev varchar(255) NULL," & _
                   "email varchar(100) NOT NULL," & _
                   "neaktivni smallint NOT NULL," & _
                   "poznamka varchar(255) NOT NULL)")
            VykonejSkript("CREATE UNIQUE CLUSTERED INDEX IX_ire_predplatitel ON ire_predplatitel (id_predplatitel ASC)")
        End If
        DbName = "typ_reportu"
        ' Added separately because ire_predplatitel as created above has no typ_reportu column.
        ' SQL Server takes "ADD col"; the other provider needs the definition in parentheses.
        If Not ExistujeSloupecVTabulce("ire_predplatitel", "typ_reportu") Then
            If (ci.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
                VykonejSkript("ALTER TABLE ire_predplatitel ADD typ_reportu smallint NULL")
            Else
                VykonejSkript("ALTER TABLE ire_predplatitel ADD (typ_reportu smallint NULL)")
            End If
        End If
        DbName = "ire_sledovany_subjekt"
        If Not ExistujeTabulka(DbName) Then
            ' A freshly created table already contains jmeno and rc_subjektu, so the ALTER for
            ' those columns further down is skipped on new installs.
            VykonejSkript("CREATE TABLE ire_sledovany_subjekt(id_sledovany_subjekt int NOT NULL," & _
                "id_ext_sub int NULL, " & _
                "typ_ext_sub smallint NOT NULL, " & _
                "ico_subjektu varchar(10) NOT NULL," & _
                "rc_subjektu varchar(10) NOT NULL," & _
                "nazev_subjektu varchar(255) NOT NULL," & _
                "jmeno varchar(50) NOT NULL, " & _
                "sledovan_od datetime NOT NULL, " & _
                "id_stav_konkursu int NOT NULL, " & _
                "stav_od datetime NOT NULL) ")
            VykonejSkript("CREATE UNIQUE CLUSTERED INDEX IX_ire_sledovany_subjekt ON ire_sledovany_subjekt (id_sledovany_subjekt ASC)")
            VykonejSkript("CREATE INDEX IX_ire_sledovany_subjekt_ext_sub ON ire_sledovany_subjekt (id_ext_sub ASC)")
        End If
        DbName = "jmeno"
        ' Only jmeno is probed, yet both jmeno and rc_subjektu are added together, so a table that
        ' has one but not the other is not repaired here.
        If Not ExistujeSloupecVTabulce("ire_sledovany_subjekt", "jmeno") Then
            If (ci.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD jmeno varchar(50) NULL, rc_subjektu varchar(10) NULL")
            Else
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD (jmeno varchar(50) NULL, rc_subjektu varchar(10) NULL)")
            End If
        End If
        DbName = "ire_subjekty_predplatitele"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript("CREATE TABLE  ire_subjekty_predplatitele (id_predplatitel int NOT NULL, id_sledovany_subjekt int NOT NULL)")
            VykonejSkript("CREATE INDEX IX_ire_subjekty_predplatitele_pr ON ire_subjekty_predplatitele (id_predplatitel ASC)")
            VykonejSkript("CREATE INDEX IX_ire_subjekty_predplatitele_ss ON ire_subjekty_predplatitele (id_sledovany_subjekt ASC)")
        End If
        DbName = "ire_stav_konkursu"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript("CREATE TABLE ire_stav_konkursu(id_stav_konkursu int NOT NULL, " & _
                "stav_konkursu varchar(15) NOT NULL, " & _
                "popis_stavu varchar(255) NOT NULL)")
            VykonejSkript("CREATE UNIQUE INDEX IX_ire_stav_konkursu ON ire_stav_konkursu (id_stav_konkursu ASC)")
            VykonejSkript("CREATE UNIQUE INDEX IX_ire_stav_konkursu_stav ON ire_stav_konkursu (stav_konkursu ASC)")
        End If
        ' Seeds only an empty table. The 16 rows cover ids -1 through 14 and must stay in this
        ' order relative to the count check for state 101 below.
        If PocetVetVTabulce("ire_stav_konkursu") = 0 Then
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (-1, 'NEZJIŠTĚNO', 'Stav subjektu v Insolvenčním rejstříku dosud nebyl zjištěn.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (0, 'NEMÁ_ZÁPIS', 'Subjekt nemá žádný záznam v Insolvenčním rejstříku')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (1, 'MYLNÝ ZÁP.', 'Mylný zápis do rejstříku, uživatel aplikace provedl zápis omylem, došlo tedy k zneplatnění.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (2, 'NEVYRIZENA', 'Nevyřízená věc, která je před rozhodnutím o úpadku, jedná se tedy o probíhající řízení.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (3, 'OBZIVLA', 'Obživlá věc. Řízení, které již bylo v minulosti ukončeno, ale na vyžádání soudu došlo k jeho oživení a jedná se tedy o probíhající řízení.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (4, 'ODSKRTNUTA', 'Odškrtnutá - skončená věc, poslední stav, který znamená ukončení zápisu do tohoto řízení.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (5, 'VYRIZENA', 'Vyřízená věc, skončená věc.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (6, 'PRAVOMOCNA', 'Pravomocná věc. Vyřízená věc, která nabyla právní moci.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (7, 'KONKURS', 'Prohlášený konkurs. Řešení řízení pomocí konkursního řízení.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (8, 'ZRUŠENO VS', 'Zrušeno vrchním soudem, předchozí rozhodnutí bylo zrušeno vrchním soudem.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (9, 'K-PO ZRUŠ.', 'Prohlášený konkurs po zrušení VS. Po zrušení předchozího rozhodnutí vrchním soudem, byl prohlášen konkurs.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (10, 'ÚPADEK', 'V úpadku. Bylo rozhodnuto o úpadku, ale není rozhodnuto formě jeho řešení.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (11, 'REORGANIZ', 'Povolena reorganizace. Způsob řešení úpadku.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (12, 'ODDLUŽENÍ', 'Povoleno oddlužení. Způsob řešení úpadku.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (13, 'MORATORIUM', 'Moratorium. Ochranná lhůta, o kterou žádá dlužník.')")
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (14, 'NEVYR-POST', 'Postoupená věc. Věc postoupená jinému insolvenčnímu soudu.')")
        End If
        DbName = "ire_log"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript("CREATE TABLE ire_log(id_log int NOT NULL, " & _
               "ico decimal(10, 0) NOT NULL, " & _
               "typ smallint NOT NULL, " & _
               "uzivatel varchar(40) NOT NULL," & _
               "pocitac varchar(30) NOT NULL, " & _
               "datumcas datetime NOT NULL, " & _
               "popis varchar(500) NOT NULL)")
            VykonejSkript("CREATE UNIQUE CLUSTERED INDEX IX_ire_log ON ire_log (id_log ASC)")
        End If
        DbName = "poh_dluznik_ire"
        If Not ExistujeTabulka(DbName) Then
            VykonejSkript("CREATE TABLE poh_dluznik_ire(id_dluznik int NOT NULL, " & _
                "insolvencni_rejstrik_stav smallint NOT NULL, " & _
                "insolvencni_rejstrik_datum datetime NOT NULL)")
            VykonejSkript("CREATE UNIQUE CLUSTERED INDEX IX_poh_dluznik_ire ON poh_dluznik_ire (id_dluznik ASC)")
            VykonejSkript("CREATE INDEX IX_poh_dluznik_ire_stav ON poh_dluznik_ire (insolvencni_rejstrik_stav ASC)")
        End If
        DbName = "id_uziv"
        ' Run after the ire_predplatitel creation above so that the column probe finds the table.
        If Not ExistujeSloupecVTabulce("ire_predplatitel", "id_uziv") Then
            If (ci.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
                VykonejSkript("ALTER TABLE ire_predplatitel ADD id_uziv int NULL")
            Else
                VykonejSkript("ALTER TABLE ire_predplatitel ADD (id_uziv int NULL)")
            End If
        End If
        ' Worked case: a first run seeds 16 rows (-1, 0..14), the count equals 16, and row 101 is
        ' inserted, giving 17. Later runs see 17 and skip. A table holding any count other than
        ' exactly 16 never receives row 101.
        If PocetVetVTabulce("ire_stav_konkursu", "") = 16 Then
            '' vkladani stavu 101
            VykonejSkript("INSERT INTO ire_stav_konkursu VALUES (101, 'Nejednoznačné', 'Nepodařilo se jednoznačně přiřadit subjekt a jeho stav v ISIR.')")
        End If
        ''adds datum_odeslani_emailu
        DbName = "ire_predplatitel"
        ' The SQL Server branch uses datetime, and the other branch uses DATE.
        If Not ExistujeSloupecVTabulce("ire_predplatitel", "datum_odeslani_emailu") Then
            If (ci.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
                VykonejSkript("ALTER TABLE ire_predplatitel ADD datum_odeslani_emailu datetime NULL")
            Else
                VykonejSkript("ALTER TABLE ire_predplatitel ADD (datum_odeslani_emailu DATE NULL)")
            End If
        End If
        ''!! ire_sledovany_subjekt - add 3 columns
        DbName = "ire_sledovany_subjekt"
        ' The three columns are added as a set, keyed on the presence of
        ' id_stav_konkursu_predchozi alone. Each is a separate statement, so a failure after the
        ' first leaves a partial set that this check no longer detects.
        If Not ExistujeSloupecVTabulce(DbName, "id_stav_konkursu_predchozi") Then
            If (ci.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD id_stav_konkursu_predchozi int NULL")
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD stav_od_predchozi datetime NULL")
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD datum_overeni datetime NULL")
            Else
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD (id_stav_konkursu_predchozi NUMBER(10,0) NULL)")
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD (stav_od_predchozi DATE NULL)")
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD (datum_overeni DATE NULL)")
            End If
        End If
        DbName = "ire_sledovany_subjekt"
        ' The SQL Server branch uses varchar and the other branch uses VARCHAR2, both with a
        ' length of 300.
        If Not ExistujeSloupecVTabulce(DbName, "url_detail_rizeni") Then
            If (ci.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD url_detail_rizeni varchar(300) NULL")
            Else
                VykonejSkript("ALTER TABLE ire_sledovany_subjekt ADD (url_detail_rizeni VARCHAR2(300) NULL)")
            End If
        End If
        ''!! ire_predplatitel - edit field email
        If ExistujeSloupecVTabulce("ire_predplatitel", "email") AndAlso JeSloupecPredplatitelEmailKratky() Then
            ' Reached only when the email column exists and a probe insert of a 153-character
            ' value fails. Widening to 3000 then lets the next run's probe succeed, so the
            ' alteration is not repeated.
            If (ci.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
                VykonejSkript("ALTER TABLE ire_predplatitel ALTER COLUMN email varchar(3000) NOT NULL")
            Else
                VykonejSkript("ALTER TABLE ire_predplatitel MODIFY email VARCHAR2(3000)")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns DDL for fng_rob_adrvazba in which IDENTITY(1,1) numbers id_adrvazba from 1 in steps
    ''' of 1. The other tables here are instead created with plain int keys.
    ''' </summary>
    Private Shared ReadOnly Property TBL_ROB_ADRVAZBA As String
        Get
            Return "CREATE TABLE fng_rob_adrvazba (" & _
            "id_adrvazba int IDENTITY(1,1) NOT NULL, " & _
            "pco int NOT NULL, " & _
            "idadresyp int NOT NULL, " & _
            "indexd varchar (10) NULL, " & _
            "idadresyx int NOT NULL, " & _
            "byt char (3) NULL, " & _
            "platnost_od datetime NULL, " & _
            "platnost_do datetime NULL, " & _
            "typ_adresy char (1) NOT NULL, " & _
            "typ_zmeny char (1) NOT NULL, " & _
            "active smallint NOT NULL, " & _
            "stav smallint NOT NULL, " & _
            "ohlas_od datetime NULL, " & _
            "ohlas_do datetime NULL)"
        End Get
    End Property


    ''' <summary>
    ''' zjistí existenci zadané tabulky v databázi
    ''' </summary>
    ''' <param name="Tabulka">název tabulky, ke které se ptáta</param>
    ''' <returns>True pokud existuje, jinak False</returns>
    ''' <remarks></remarks>
    Friend Shared Function ExistujeTabulka(ByVal Tabulka As String) As Boolean
        ' conn.Open sits outside the Try, so a failure to connect propagates instead of reading as
        ' a missing table.
        Using conn As New OleDbConnection(Syvafen.Fenix.SpolecneKlient.ConnectionKeeper.ConnString)
            conn.Open()
            ' The table name is concatenated into the SQL. WHERE 0=1 returns no rows, so only
            ' whether the statement parses and binds matters.
            Using cmd As New OleDbCommand("SELECT * FROM " & Tabulka & " WHERE 0=1", conn)
                Try
                    ' Any exception, not only an unknown table, yields False. The caller then
                    ' tries to create the table, and that attempt raises its own error if the
                    ' table really exists.
                    cmd.ExecuteReader()
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' zjistí existenci daného sloupce v tabulce
    ''' </summary>
    ''' <param name="Tabulka"></param>
    ''' <param name="Sloupec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function ExistujeSloupecVTabulce(ByVal Tabulka As String, ByVal Sloupec As String) As Boolean
        Using conn As New OleDbConnection(Syvafen.Fenix.SpolecneKlient.ConnectionKeeper.ConnString)
            conn.Open()
            ' Selecting the single column fails when either the table or the column is missing, so
            ' both cases return False.
            Using cmd As New OleDbCommand("SELECT " & Sloupec & " FROM " & Tabulka & " WHERE 0=1", conn)
                Try
                    cmd.ExecuteReader()
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Using
        End Using
    End Function

    Friend Shared Function PocetVetVTabulce(ByVal Tabulka As String, Optional ByVal Podminka As String = "") As Integer
        Dim Pocet As Integer = 0
        Using conn As New OleDbConnection(Syvafen.Fenix.SpolecneKlient.ConnectionKeeper.ConnString)
            conn.Open()
            ' An empty Podminka gives a plain "SELECT COUNT(*) FROM Tabulka". For example, "stav >
            ' 0" gives "... FROM Tabulka WHERE stav > 0". IIf evaluates both branches, which is
            ' harmless for string operands.
            Using cmd As New OleDbCommand("SELECT COUNT(*) FROM " & Tabulka & _
                                          IIf(Podminka.Length > 0, " WHERE " & Podminka, "").ToString, conn)
                ' The scalar count is converted with CInt.
                Pocet = CInt(cmd.ExecuteScalar())
            End Using
        End Using
        Return Pocet
    End Function

    ''' <summary>
    ''' provede zadany update nebo insert
    ''' </summary>
    ''' <param name="Skript"></param>
    ''' <param name="IgnoreExc"></param>
    ''' <remarks></remarks>
    Friend Shared Sub VykonejSkript(ByVal Skript As String, Optional ByVal IgnoreExc As Boolean = False)
        ' Every statement gets its own connection and no transaction wraps the calls, so a failure
        ' partway through OveritUpravitStruktury leaves the earlier changes applied.
        Using conn As New OleDbConnection(Syvafen.Fenix.SpolecneKlient.ConnectionKeeper.ConnString)
            conn.Open()
            Using cmd As New OleDbCommand(Skript, conn)
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' With the default IgnoreExc False, the failure is rethrown with the full
                    ' script text in the message and the provider error as InnerException.
                    If Not IgnoreExc Then
                        Throw New Exception("Nastala chyba při vykonávání skriptu:" & vbCrLf & Skript, ex)
                    End If
                End Try
            End Using
        End Using
    End Sub

    Private Shared Function JeSloupecPredplatitelEmailKratky() As Boolean
        Dim ChybaVse As Boolean
        Dim idPredplatitel As Integer
        ' The email literal is 14 groups of ten digits joined by 13 spaces, 153 characters in all,
        ' which is longer than the varchar(100) email column created above. The other values
        ' satisfy the NOT NULL columns.
        Dim sqlinsDUMMY As String = "INSERT INTO ire_predplatitel (id_predplatitel, ico, neaktivni, poznamka, email) VALUES (?, 0,1,' ', " & _
                                             "'1234567890 1234567890 1234567890 1234567890 1234567890 " & _
                                             "1234567890 1234567890 1234567890 1234567890 1234567890 " & _
                                             "1234567890 1234567890 1234567890 1234567890')"
        Dim sqldelDUMMY As String = "DELETE ire_predplatitel WHERE id_predplatitel = ?"
        Using conn As New OleDbConnection(Syvafen.Fenix.SpolecneKlient.ConnectionKeeper.ConnString)
            Dim cmd As New OleDbCommand
            ' detekce nového id
            Try
                conn.Open()
                ' The id comes from SpojeniDb.GetNextID on the same open connection. Any failure
                ' there is rethrown, so the caller never gets a result based on an id it could not
                ' obtain.
                idPredplatitel = CInt(Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetNextID("ire_predplatitel", "id_predplatitel", conn, Nothing))
            Catch ex As Exception
                Throw New Exception("Nastala chyba při detekci nového ID. " & vbCrLf & ex.Message, ex)
            End Try
            cmd.Connection = conn
            cmd.CommandText = sqlinsDUMMY
            ' This parameter stays in cmd.Parameters and is reused by the DELETE below, binding
            ' the same id to its "?" so that exactly the dummy row is removed.
            cmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = idPredplatitel
            Try
                cmd.ExecuteNonQuery()
                ChybaVse = False
            Catch ex As Exception
                ' Any insert failure is treated as "column too short", whatever its cause.
                ChybaVse = True
            End Try
            ' uklid
            If Not ChybaVse Then
                Try
                    ' The cleanup runs only after a successful insert. An error here is rethrown,
                    ' because a leftover dummy subscriber row would otherwise remain in the table.
                    cmd.CommandText = sqldelDUMMY
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Throw New Exception("Nastala chyba při vykonávání skriptu:" & vbCrLf & cmd.CommandText, ex)
                End Try
            End If
        End Using
        ' True means the long value was rejected and the column should be widened. False means it
        ' fit and the dummy row has been deleted.
        Return ChybaVse
    End Function

    ''' <summary>
    ''' provede založení požadovaného sloupce v tabulce s podporou více DBMS stromů
    ''' </summary>
    ''' <param name="connInfo"></param>
    ''' <param name="Tabulka"></param>
    ''' <param name="DefiniceSloupce"></param>
    ''' <remarks></remarks>
    Friend Shared Sub ZalozitSloupecVTabulce(ByVal connInfo As Syvafen.Fenix.SpolecneKlient.SpojeniDb.ConnectionInfo, ByVal tabulka As String, ByVal definiceSloupce As String)
        Dim sql As String
        ' Example: tabulka "t" and definiceSloupce "c int NULL" give "ALTER TABLE t ADD c int
        ' NULL" on SQL Server and "ALTER TABLE t ADD (c int NULL)" otherwise. This method uses its
        ' connInfo argument, not the shared ci field.
        If (connInfo.Provider = SpojeniDb.ESupportedProviders.Klient_SQLServer) Then
            sql = "ALTER TABLE " & tabulka & " ADD " & definiceSloupce
        Else
            sql = "ALTER TABLE " & tabulka & " ADD (" & definiceSloupce & ")"
        End If
        ' Executed through VykonejSkript with the default IgnoreExc, so a failure surfaces with
        ' the SQL text.
        VykonejSkript(sql)
    End Sub

End Class
