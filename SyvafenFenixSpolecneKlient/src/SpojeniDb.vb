Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Připojení k databázi Fenix: přihlašovací dialog nebo tiché připojení z argumentů, profil z INI
''' souboru a z registru, tvorba a ověření připojovacího řetězce (OLE DB tvar) a generátor ID.
''' </summary>
Public Class SpojeniDb

    ''' <summary>
    ''' Values are stored as integers in the INI file and the registry and read back with
    ''' CInt(Val(...)). GetConnString checks only for Oracle, so every other value gets the
    ''' SQLOLEDB.1 string.
    ''' </summary>
    Public Enum ESupportedProviders
        Klient_SQLServer = 0
        Oracle = 1
        OleDb = 2
        SQLOLEDB = 3
    End Enum

    ''' <summary>
    ''' Pripojit sets only Uspechoren. The launcher path parses any member name from the "Fenix
    ''' Auth" key. frmPrihlaseni accepts any value other than Neovereno.
    ''' </summary>
    Public Enum EUzivatelOveren
        Neovereno = 0
        Uspechoren = 1
        OsobniCertifikat = 2
    End Enum

    ''' <summary>
    ''' Chosen from the admin_uziv flag that UzivatelFenix reads from the user row.
    ''' </summary>
    Public Enum ETypUzivatele
        Klasicky = 0
        Administrator = 1
    End Enum

    ''' <summary>
    ''' Výsledek připojení: připojovací řetězec, jeho části a ověřený uživatel Fenix.
    ''' </summary>
    Public Class ConnectionInfo
        ''' <summary>
        ''' On the launcher path this holds the stored session string with the two Fenix keys
        ''' removed. Otherwise BuildConnectionString fills it from the parts below.
        ''' </summary>
        Public Property ConnString As String = ""
        ''' <summary>
        ''' Becomes True only after VerifyConnString has managed to open a connection with
        ''' ConnString.
        ''' </summary>
        Public Property JeSpojeniOK As Boolean = False
        Public Property FxUzivatel As String = ""
        Public Property Provider As ESupportedProviders = ESupportedProviders.Klient_SQLServer
        Public Property UzivatelOveren As EUzivatelOveren = EUzivatelOveren.Neovereno
        Public Property Server As String = ""
        Public Property Database As String = ""
        ''' <summary>
        ''' Stays 0 when the login is not found in the uzivatel table.
        ''' </summary>
        Public Property IdUziv As Integer = 0
        Public Property TypUzivatele As ETypUzivatele = ETypUzivatele.Klasicky
        ''' <summary>
        ''' DbLogin and DbHeslo are Friend, so only this assembly sets them: Pripojit, DejPripojeni
        ''' and BuildConnectionString.
        ''' </summary>
        Friend DbLogin As String = ""
        Friend DbHeslo As String = ""

        ''' <summary>
        ''' Sestaví řetězec z částí; bez serveru (řetězec zadán hotový) vrací ConnString.
        ''' </summary>
        Public Function BuildConnectionString() As String
            ' An object whose Server is blank returns whatever ConnString already holds, for
            ' example a string set directly by a caller.
            If String.IsNullOrEmpty(Server) Then Return ConnString
            Return GetConnString(Provider, Server, Database, DbLogin, DbHeslo)
        End Function
    End Class

    ''' <summary>
    ''' INI soubor přihlášení: vedle spuštěného programu, jméno programu + ".ini".
    ''' </summary>
    Public Shared ReadOnly Property IniFileName As String
        Get
            ' GetEntryAssembly can return Nothing when managed code is hosted from unmanaged code,
            ' so the executing assembly is used instead. An entry assembly named "Ucto" gives
            ' "Ucto.ini" in the base directory.
            Dim asm As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, asm.GetName().Name & ".ini")
        End Get
    End Property

    ''' <summary>
    ''' Example: Klient_SQLServer, "SRV", "DB", "u", "p" gives "Provider=SQLOLEDB.1;Persist Security
    ''' Info=True;Data Source=SRV;Initial Catalog=DB;User ID=u;Password=p". The Oracle form ignores
    ''' database entirely.
    ''' </summary>
    Public Shared Function GetConnString(ByVal provider As ESupportedProviders, ByVal server As String, ByVal database As String,
                                         ByVal login As String, ByVal pwd As String) As String
        If provider = ESupportedProviders.Oracle Then
            Return "Provider=OraOLEDB.Oracle;Persist Security Info=True;Data Source=" & server & ";User ID=" & login & ";Password=" & pwd
        End If
        Return "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=" & server & ";Initial Catalog=" & database &
            ";User ID=" & login & ";Password=" & pwd
    End Function

    ''' <summary>
    ''' Převede VB6 řetězec "ODBC;DSN=…;UID=…;PWD=…;DATABASE=…" na OLE DB řetězec. Server a databázi,
    ''' které řetězec neuvádí, čte z definice DSN v registru (ODBC.INI). Jiný řetězec vrací beze změny.
    ''' </summary>
    Public Shared Function GetNetConstrFromDsnConnect(ByVal vb6ConnectString As String) As String
        ' The prefix test is case-insensitive after trimming. Nothing, or any string that does not
        ' start with "odbc;", is returned unchanged.
        If vb6ConnectString Is Nothing OrElse Not vb6ConnectString.Trim().ToLower().StartsWith("odbc;") Then Return vb6ConnectString
        Dim casti As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ' Substring(5) skips the five-character "odbc;" prefix. Pieces with no '=' or starting
        ' with '=' are skipped. Keys are trimmed but values are not, and a repeated key keeps its
        ' last value. "ODBC;DSN=Ucto;UID=sa;PWD=x" gives DSN=Ucto, UID=sa, PWD=x.
        For Each cast As String In vb6ConnectString.Trim().Substring(5).Split(";"c)
            Dim i As Integer = cast.IndexOf("="c)
            If i > 0 Then casti(cast.Substring(0, i).Trim()) = cast.Substring(i + 1)
        Next
        Dim dsn As String = Hodnota(casti, "DSN")
        Dim server As String = Hodnota(casti, "SERVER")
        Dim database As String = Hodnota(casti, "DATABASE")
        ' SERVER and DATABASE given in the string take precedence. The DSN definition in the
        ' registry is only the fallback.
        If server = "" Then server = CtiDsn(dsn, "Server")
        If database = "" Then database = CtiDsn(dsn, "Database")
        Dim provider As ESupportedProviders = ESupportedProviders.Klient_SQLServer
        ' A DSN "Driver" value containing "ora" in any case selects the Oracle form. With no DSN,
        ' CtiDsn returns "" and the SQL Server form is used.
        If CtiDsn(dsn, "Driver").ToLower().Contains("ora") Then provider = ESupportedProviders.Oracle
        Return GetConnString(provider, server, database, Hodnota(casti, "UID"), Hodnota(casti, "PWD"))
    End Function

    ''' <summary>
    ''' The dictionary ignores case, so "uid" and "UID" match. A missing key gives "" rather than
    ''' Nothing, which keeps the comparisons and concatenations above simple.
    ''' </summary>
    Private Shared Function Hodnota(ByVal casti As Dictionary(Of String, String), ByVal klic As String) As String
        Dim v As String = ""
        If casti.TryGetValue(klic, v) Then Return v
        Return ""
    End Function

    ''' <summary>
    ''' The current-user hive is checked before the machine hive, so a per-user DSN wins. Exceptions
    ''' from one hive are swallowed and the next hive is tried. If neither holds the value, "" is
    ''' returned.
    ''' </summary>
    Private Shared Function CtiDsn(ByVal dsn As String, ByVal klic As String) As String
        If String.IsNullOrEmpty(dsn) Then Return ""
        For Each uzel As String In {"HKEY_CURRENT_USER\Software\ODBC\ODBC.INI\", "HKEY_LOCAL_MACHINE\SOFTWARE\ODBC\ODBC.INI\"}
            Try
                Dim v As Object = Registry.GetValue(uzel & dsn, klic, Nothing)
                If v IsNot Nothing Then Return v.ToString()
            Catch ex As Exception
            End Try
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Zkusí otevřít spojení; chybu vrátí v errMsg a volitelně ji ukáže.
    ''' </summary>
    Public Shared Function VerifyConnString(ByVal connStr As String, ByRef errMsg As String, Optional ByVal zobrazitChybu As Boolean = True) As Boolean
        ' The connection is opened and closed again purely as a test. Any exception, including a
        ' malformed connection string, ends in False with the message in errMsg.
        Try
            Using cn As New OleDbConnection(connStr)
                cn.Open()
                cn.Close()
            End Using
            errMsg = ""
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            ' Pripojit passes False because the login dialog shows the message in its own label.
            ' The launcher path passes True.
            If zobrazitChybu Then MsgBox("Nepodařilo se připojit k databázi:" & vbCrLf & errMsg, MsgBoxStyle.Exclamation, "Chyba")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Další volné ID tabulky: MAX(sloupec) + 1 (1 pro prázdnou tabulku), v dané transakci.
    ''' </summary>
    Public Shared Function GetNextID(ByVal tabulka As String, ByVal sloupec As String, ByVal cn As OleDbConnection, ByVal tr As OleDbTransaction) As Long
        ' A connection the caller passed in closed is opened here and closed again in Finally. An
        ' already open connection is left open.
        Dim zavrit As Boolean = (cn.State <> ConnectionState.Open)
        If zavrit Then cn.Open()
        Try
            ' Table and column names go straight into the SQL text, because OLE DB parameters
            ' cannot stand for identifiers.
            Using cmd As New OleDbCommand("SELECT MAX(" & sloupec & ") FROM " & tabulka, cn, tr)
                Dim v As Object = cmd.ExecuteScalar()
                ' MAX over an empty table returns NULL, which arrives as DBNull and gives 1. A
                ' current maximum of 41 gives 42.
                If v Is Nothing OrElse v Is DBNull.Value Then Return 1
                Return CLng(v) + 1
            End Using
        Finally
            If zavrit Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Uses the same open/close pattern as GetNextID. OLE DB parameters are positional "?", so the
    ''' parameter name has no effect. Only TABLE_NAME is compared, so a table of that name in any
    ''' schema counts.
    ''' </summary>
    Public Shared Function ExistujeTabulka(ByVal tabulka As String, ByVal cn As OleDbConnection) As Boolean
        Dim zavrit As Boolean = (cn.State <> ConnectionState.Open)
        If zavrit Then cn.Open()
        Try
            Using cmd As New OleDbCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = ?", cn)
                cmd.Parameters.Add(New OleDbParameter("tabulka", OleDbType.VarChar)).Value = tabulka
                Return CInt(cmd.ExecuteScalar()) > 0
            End Using
        Finally
            If zavrit Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' The items are boxed enum values in declared order, so frmPrihlaseni can cast SelectedItem
    ''' straight back. Clearing first prevents duplicates on repeated calls, and index 0 selects
    ''' Klient_SQLServer.
    ''' </summary>
    Public Shared Sub NaplnOleDbProviders(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each p As ESupportedProviders In [Enum].GetValues(GetType(ESupportedProviders))
            cbo.Items.Add(p)
        Next
        cbo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Profil z INI souboru (Provider, Server, Database, Login, PWD šifrované); Nothing bez souboru.
    ''' </summary>
    Public Shared Function GetLogonProfileFromIni() As LogonProfile
        ' Callers (frmPrihlaseni, frmLogonProfiles, GetAutoConnString) treat Nothing as "no
        ' profile".
        If Not File.Exists(IniFileName) Then Return Nothing
        Dim L As New LogonProfile
        For Each line As String In File.ReadAllLines(IniFileName)
            ' Takes the text after the first '='. InStr returns 0 when there is no '=', so the
            ' whole line is taken. "Server = SRV" gives "SRV". Keys are matched by prefix, and a
            ' later matching line overrides an earlier one.
            Dim hodnota As String = Mid(line, InStr(line, "=") + 1).Trim()
            ' Val returns 0 for text that is not numeric, which maps to Klient_SQLServer.
            ' Val("3x") gives 3 (SQLOLEDB).
            If line.StartsWith("Provider") Then L.Provider = CType(CInt(Val(hodnota)), ESupportedProviders)
            If line.StartsWith("Server") Then L.Server = hodnota
            If line.StartsWith("Database") Then L.Databaze = hodnota
            If line.StartsWith("Login") Then L.Login = hodnota
            ' An empty PWD leaves Pwd untouched. Only non-empty text goes to Sifrator.DecryptData.
            If line.StartsWith("PWD") AndAlso hodnota <> "" Then L.Pwd = Sifrator.DecryptData(hodnota)
        Next
        Return L
    End Function

    ''' <summary>
    ''' Řetězec pro automatické běhy (/a, /m): z INI souboru, jinak z registru aplikace, podklíč Executor.
    ''' </summary>
    Public Shared Function GetAutoConnString(ByVal appName As String) As String
        ' The INI profile is used only if it has a Server. Otherwise the whole profile comes from
        ' the Executor registry subkey, with no field-by-field merging.
        Dim L As LogonProfile = GetLogonProfileFromIni()
        If L Is Nothing OrElse String.IsNullOrEmpty(L.Server) Then
            L = New LogonProfile
            L.Provider = CType(CInt(Val(Registr.CtiReg(appName, "Provider", "0", "Executor"))), ESupportedProviders)
            L.Server = Registr.CtiReg(appName, "Server", "", "Executor")
            L.Databaze = Registr.CtiReg(appName, "Database", "", "Executor")
            L.Login = Registr.CtiReg(appName, "Login", "", "Executor")
            ' The password is held as Base64 of UTF-16 bytes, and an empty value decodes to "".
            ' Text that is not valid Base64 makes FromBase64String throw, and this method does not
            ' catch it.
            L.Pwd = Text.Encoding.Unicode.GetString(Convert.FromBase64String(Registr.CtiReg(appName, "Pwd", "", "Executor")))
        End If
        ' Returns "" instead of a string with an empty Data Source when neither source names a
        ' server.
        If String.IsNullOrEmpty(L.Server) Then Return ""
        Return GetConnString(L.Provider, L.Server, L.Databaze, L.Login, L.Pwd)
    End Function

    ''' <summary>
    ''' Tiché připojení, když program spustil launcher s relací (Starter), jinak přihlašovací dialog
    ''' předvyplněný z INI souboru nebo z registru. Zrušení dialogu vrací Nothing.
    ''' </summary>
    Public Function PripojitQuietlyOrWithDialog() As ConnectionInfo
        ' DejPripojeni returns Nothing only when the arguments carry no "-px" session. Otherwise
        ' its result is returned even if the connection failed, so callers must check JeSpojeniOK
        ' and UzivatelOveren.
        Dim ci As ConnectionInfo = Starter.QuietConnectionArguments.DejPripojeni()
        If ci IsNot Nothing Then Return ci
        Using dlg As New frmPrihlaseni()
            ' Cancel gives Nothing. The dialog sets OK only after Pripojit has connected and found
            ' the user.
            If dlg.ShowDialog() <> DialogResult.OK Then Return Nothing
            Return dlg.Spojeni
        End Using
    End Function

    ''' <summary>
    ''' Připojí se s danými údaji a ověří uživatele Fenix podle tabulky uzivatel.
    ''' </summary>
    Friend Shared Function Pripojit(ByVal provider As ESupportedProviders, ByVal server As String, ByVal database As String,
                                    ByVal login As String, ByVal pwd As String, ByVal fxUzivatel As String, ByRef errMsg As String) As ConnectionInfo
        ' Server is filled in, so BuildConnectionString builds a fresh string from the parts
        ' instead of returning the empty ConnString.
        Dim ci As New ConnectionInfo With {.Provider = provider, .Server = server, .Database = database,
            .DbLogin = login, .DbHeslo = pwd, .FxUzivatel = fxUzivatel}
        ci.ConnString = ci.BuildConnectionString()
        ' The error is not shown here; errMsg carries it back to the login dialog's label.
        ci.JeSpojeniOK = VerifyConnString(ci.ConnString, errMsg, False)
        If Not ci.JeSpojeniOK Then Return ci
        ' A non-empty connection string is passed, so UzivatelFenix searches uzivatel by
        ' login_uziv on this database.
        Dim uziv As New UzivatelFenix(fxUzivatel, ci.ConnString)
        If uziv.ID > 0 Then
            ci.UzivatelOveren = EUzivatelOveren.Uspechoren
            ci.IdUziv = uziv.ID
            ci.TypUzivatele = If(uziv.JeAdmin, ETypUzivatele.Administrator, ETypUzivatele.Klasicky)
        Else
            ' In this case JeSpojeniOK is True but UzivatelOveren stays Neovereno, and
            ' frmPrihlaseni treats the login as failed.
            errMsg = "Uživatel <" & fxUzivatel & "> není v databázi Fenix."
        End If
        Return ci
    End Function

End Class
