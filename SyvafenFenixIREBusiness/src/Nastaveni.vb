Imports Syvafen.Fenix.SpolecneKlient.ConnectionKeeper
Imports Syvafen.Fenix.SpolecneKlient.Registr
Imports Syvafen.Fenix.IRE.Business.StavKonkursu
Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' Holds settings for the IRE application: default constants, parameter names, a Globalni part, a
''' Lokalni part and a SAU part. Globalni reads rows prefixed with IRE_ from uc_param_ico through
''' DejParamGlobal. It caches each value in a shared field on first read, and ResetCache clears
''' those fields. The nested Proxy class caches its values the same way. Lokalni reads registry
''' values under the assembly name on every call, and SAU counts user-to-function links in the
''' database.
''' </summary>
Public Class Nastaveni
    ''' <summary>
    ''' These constants supply the fallback text when the matching IRE_ parameter row is missing or
    ''' blank. The WsBatchExclude summary gives WS_BATCH_EXCLUDE in hours.
    ''' </summary>
    Public Const WS_SLEEP As Integer = 25
    Public Const WS_BATCH_PAUSE As Integer = 10 'default value
    Public Const WS_BATCH_SIZE As Integer = 100
    Public Const WS_BATCH_EXCLUDE As Integer = 72

    Public Const WS_POCET_REKURZI_MAX As Integer = 3

    Public Enum EEmailDataSeparator
        Tabulator = 0 'default value
        Semicolon = 1
    End Enum

    Public Enum EEmailFormat
        Html = 0 'default value
        PlainText = 1
    End Enum

    ''' <summary>
    ''' These are stored as Integer, not as the enum, so ToString yields numeric text such as "0"
    ''' that CInt can parse back. An enum's ToString would give "Tabulator", which CInt cannot
    ''' parse.
    ''' </summary>
    Public Const DefaultValueEmailDataSeparator As Integer = EEmailDataSeparator.Tabulator 'default value
    Public Const DefaultValueEmailFormat As Integer = EEmailFormat.Html 'default value
    ''' <summary>
    ''' Defaults of 0 mean off, because the Boolean properties treat only a stored 1 as true.
    ''' </summary>
    Public Const DefaultValueEmailNeposilatPrazdny As Integer = 0 'default value
    Public Const DefaultValueLogFenixNeukladat As Integer = 0 'default value (all logs saved)

    ''' <summary>
    ''' These names carry no IRE_ prefix, since DejParamGlobal adds it.
    ''' </summary>
    Public Const ParamNameEmailDataSeparator As String = "EmailDataSeparator"
    Public Const ParamNameEmailFormat As String = "EmailFormat"
    Public Const ParamNameEmailNeposilatPrazdny As String = "EmailNeposilatPrazdny"
    Public Const ParamNameLogFenixNeukladat As String = "LogFenixNeukladat"

    Private Shared _Nastaveni As Nastaveni

    Private Sub New()
    End Sub

    Public Class Globalni

#Region "Nastavení globální"

        Private Const _nazevAplikace As String = "Insolvenční rejstřík"
        Public Shared _NamedPipesCmdStart As Boolean = False

#Region "Získání parametru z databáze"

        ''' <summary>
        ''' Nothing marks a value that has not been loaded yet. For the numeric fields Nothing
        ''' equals 0, so a stored value of 0 cannot be told apart from "not loaded" and is read from
        ''' the database again on every access.
        ''' </summary>
        Private Shared _UrlWsIsir As String = Nothing, _SendTimeout As Int16 = Nothing, _WsSleep As Integer = Nothing,
            _WsBatchPause As Integer = Nothing, _WsBatchSize As Integer = Nothing, _WsBatchExclude As Integer = Nothing,
            _Proxy As Proxy = Nothing

        ''' <summary>
        ''' These are Nullable, so HasValue marks a loaded value and a loaded 0 stays cached, unlike
        ''' the numeric fields above.
        ''' </summary>
        Private Shared _EmailDataSeparator As Integer? = Nothing
        Private Shared _EmailFormat As Integer? = Nothing
        Private Shared _EmailNeposilatPrazdny As Integer? = Nothing
        Private Shared _LogFenixNeukladat As Integer? = Nothing

        Public Shared ReadOnly Property NazevAplikace
            Get
                Return _nazevAplikace
            End Get
        End Property

        Public Shared Property NamedPipesCmdStart() As Boolean
            Get
                Return _NamedPipesCmdStart
            End Get
            Set(ByVal value As Boolean)
                _NamedPipesCmdStart = value
            End Set
        End Property

        Private Sub New()
            'není důvod aby se vytvořila instance této vlastnosti
        End Sub

        ''' <summary>
        ''' Runs a scalar query for the row whose nazev_par is "IRE_" &amp; Klic; for example, Klic
        ''' "WsSleep" reads IRE_WsSleep. The result is trimmed, and DefValue replaces it when it is
        ''' empty. Each call opens its own connection, and the properties cache the results so each
        ''' key is read once until ResetCache.
        ''' </summary>
        Friend Shared Function DejParamGlobal(ByVal Klic As String, Optional ByVal DefValue As String = "") As String
            Dim value As String, cn As String = "SELECT hodnota_par " &
                                 "FROM uc_param_ico WHERE nazev_par = ?"

            Using db As New OleDbConnection(ConnString)
                db.Open()
                Using cmd As New OleDbCommand(cn, db)
                    cmd.Parameters.Add(New OleDbParameter("nazev_par", OleDbType.VarChar)).Value = "IRE_" & Klic
                    value = Trim(DbVal.ToStr(cmd.ExecuteScalar))
                End Using
                db.Close()
            End Using

            ' VB's = treats Nothing as an empty string, so a missing row or a blank value falls
            ' back to DefValue.
            If value Is Nothing Or value = "" Then
                value = DefValue
            End If

            Return value
        End Function

        ''' <summary>
        ''' Clears the cached global values and the Proxy strings, so the next property read queries
        ''' the database again. The numeric fields go back to 0.
        ''' </summary>
        Public Shared Sub ResetCache()
            _UrlWsIsir = Nothing
            _SendTimeout = Nothing
            _WsSleep = Nothing
            _WsBatchPause = Nothing
            _WsBatchSize = Nothing
            _WsBatchExclude = Nothing
            _EmailDataSeparator = Nothing
            _EmailFormat = Nothing
            _EmailNeposilatPrazdny = Nothing
            _LogFenixNeukladat = Nothing

            Proxy.ResetProxy()
        End Sub

#Region "Služba ISIR"

        ''' <remarks>https://isir.justice.cz:8443/isir_cuzk_ws/IsirWsCuzkService</remarks>
        Public Shared ReadOnly Property WsIsirUrl As String
            Get
                If _UrlWsIsir Is Nothing Then
                    ' When the IRE_UrlWsIsir row is missing or blank, the built-in service address
                    ' is used.
                    _UrlWsIsir = DejParamGlobal("UrlWsIsir", "https://isir.justice.cz:8443/isir_cuzk_ws/IsirWsCuzkService")
                End If

                Return _UrlWsIsir
            End Get
        End Property

        Public Shared ReadOnly Property WsIsirSendTimeout As Int16
            Get
                If _SendTimeout = Nothing Then
                    ' The returned text is converted implicitly to Int16. A non-numeric value, or
                    ' one out of range such as "40000" (above 32767), throws here.
                    _SendTimeout = DejParamGlobal("SendTimeout", "30")
                End If

                Return _SendTimeout
            End Get
        End Property

        Public Shared ReadOnly Property WsIsirSleep As Integer
            Get
                If _WsSleep = Nothing Then
                    ' With no row, the default text is "25" from WS_SLEEP, and it is converted
                    ' implicitly to Integer. A non-numeric stored value throws.
                    _WsSleep = DejParamGlobal("WsSleep", Nastaveni.WS_SLEEP.ToString())
                End If

                Return _WsSleep
            End Get
        End Property

        ''' <summary>
        ''' Načítá pauzu hromadného servisního procesu ISIR.
        ''' </summary>
        Public Shared ReadOnly Property WsBatchPause As Integer
            Get
                If _WsBatchPause = Nothing Then
                    _WsBatchPause = DejParamGlobal("WsBatchPause", Nastaveni.WS_BATCH_PAUSE.ToString())
                End If

                Return _WsBatchPause
            End Get
        End Property

        ''' <summary>
        ''' Načítá velikost dávky hromadného servisního procesu ISIR.
        ''' </summary>
        Public Shared ReadOnly Property WsBatchSize As Integer
            Get
                If _WsBatchSize = Nothing Then
                    _WsBatchSize = DejParamGlobal("WsBatchSize", Nastaveni.WS_BATCH_SIZE.ToString())
                End If

                Return _WsBatchSize
            End Get
        End Property

        ''' <summary>
        ''' Načítá dobu vyloučení v hodinách. Po této dobe lze ověřit subjekt ve službě hromadného procesu ISIR.
        ''' </summary>
        Public Shared ReadOnly Property WsBatchExclude As Integer
            Get
                If _WsBatchExclude = Nothing Then
                    ' With no row, the default is 72 hours from WS_BATCH_EXCLUDE.
                    _WsBatchExclude = DejParamGlobal("WsBatchExclude", Nastaveni.WS_BATCH_EXCLUDE.ToString())
                End If

                Return _WsBatchExclude
            End Get
        End Property

#End Region

#Region "Email notification"

        Public Shared ReadOnly Property EmailDataSeparator As EEmailDataSeparator
            Get
                If Not _EmailDataSeparator.HasValue Then
                    ' CInt parses the stored text; a missing row gives "0", which is Tabulator.
                    ' CType on the following return does not check the number against the enum, so
                    ' a stored 5 comes back as an undefined EEmailDataSeparator.
                    _EmailDataSeparator = CInt(DejParamGlobal(Nastaveni.ParamNameEmailDataSeparator, Nastaveni.DefaultValueEmailDataSeparator.ToString()))
                End If

                Return CType(_EmailDataSeparator.Value, EEmailDataSeparator)
            End Get
        End Property

        Public Shared ReadOnly Property EmailFormat As EEmailFormat
            Get
                If Not _EmailFormat.HasValue Then
                    'Currently not used
                    _EmailFormat = Nastaveni.DefaultValueEmailFormat
                End If

                Return CType(_EmailFormat.Value, EEmailFormat)
            End Get
        End Property

        Public Shared ReadOnly Property EmailNeposilatPrazdny As Boolean
            Get
                If Not _EmailNeposilatPrazdny.HasValue Then
                    _EmailNeposilatPrazdny = CInt(DejParamGlobal(Nastaveni.ParamNameEmailNeposilatPrazdny, Nastaveni.DefaultValueEmailNeposilatPrazdny.ToString()))
                End If

                ' Only 1 counts as true; a stored 2 or any other number reads as false. A
                ' non-numeric stored value makes CInt above throw.
                Return _EmailNeposilatPrazdny.Value = 1
            End Get
        End Property

#End Region

#Region "LogFenix"

        Public Shared ReadOnly Property LogFenixNeukladat As Boolean
            Get
                If Not _LogFenixNeukladat.HasValue Then
                    _LogFenixNeukladat = CInt(DejParamGlobal(Nastaveni.ParamNameLogFenixNeukladat, Nastaveni.DefaultValueLogFenixNeukladat.ToString()))
                End If

                ' This follows the same rule as EmailNeposilatPrazdny: the default is 0, so all
                ' logs are saved unless the row holds 1.
                Return _LogFenixNeukladat.Value = 1
            End Get
        End Property

#End Region

#End Region

        ''' <summary>
        ''' Caches the proxy settings as raw strings, with Nothing meaning "not read yet".
        ''' ResetProxy, called from Globalni.ResetCache, clears them.
        ''' </summary>
        Public Class Proxy

            Private Shared _Proxy As Proxy
            Private Shared _UseProxy As String = Nothing, _Adresa As String = Nothing, _Login As String = Nothing,
                _Password As String = Nothing, _NtlmOvereni As String = Nothing

            Private Sub New()
            End Sub

            Friend Shared Sub ResetProxy()
                _UseProxy = Nothing
                _Adresa = Nothing
                _Login = Nothing
                _Password = Nothing
                _NtlmOvereni = Nothing
            End Sub

            Public Shared ReadOnly Property UseProxy As Boolean
                Get
                    If _UseProxy Is Nothing Then
                        _UseProxy = Nastaveni.Globalni.DejParamGlobal("PouzitProxy", "0")
                    End If

                    ' IIf returns Object, which is converted back to Boolean. Only the exact text
                    ' "1" enables the proxy.
                    Return IIf(_UseProxy = "1", True, False)
                End Get
            End Property

            Public Shared ReadOnly Property Adresa As String
                Get
                    If _Adresa Is Nothing Then
                        _Adresa = Nastaveni.Globalni.DejParamGlobal("ProxyAdresa", "")
                    End If

                    Return _Adresa
                End Get
            End Property

            Public Shared ReadOnly Property Login As String
                Get
                    If _Login Is Nothing Then
                        _Login = Nastaveni.Globalni.DejParamGlobal("ProxyLogin", "")
                    End If

                    Return _Login
                End Get
            End Property

            Public Shared ReadOnly Property Password As String
                Get
                    If _Password Is Nothing Then
                        _Password = Nastaveni.Globalni.DejParamGlobal("ProxyPwd", "")
                        ' A non-empty stored value is decrypted with Sifrator.DecryptData. An
                        ' empty value is left as "", because DejParamGlobal returns the "" default
                        ' rather than Nothing.
                        If _Password.Length > 0 Then
                            _Password = Sifrator.DecryptData(_Password)
                        End If
                        ' A Nothing result from decryption is replaced with "", so the field holds
                        ' a string after the first read and is not read again until ResetProxy.
                        If (_Password Is Nothing) Then
                            _Password = ""

                        End If
                    End If

                    Return _Password
                End Get
            End Property

            Public Shared ReadOnly Property NtlmOvereni As Boolean
                Get
                    If _NtlmOvereni Is Nothing Then
                        _NtlmOvereni = Nastaveni.Globalni.DejParamGlobal("ProxyNTLM", "0")
                    End If

                    Return IIf(_NtlmOvereni = "1", True, False)
                End Get
            End Property

        End Class

#End Region

    End Class

    Public Class Lokalni

#Region "Nastavení lokální (registry)"

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Nothing is cached here, so every property below reads the registry on each access, under
        ''' a key named after the executing assembly.
        ''' </summary>
        Private Shared Function DejParamLokal(ByVal Klic As String, Optional ByVal DefValue As String = "") As String
            Return Registr.CtiReg(My.Application.Info.AssemblyName, Klic, DefValue, "")
        End Function

        Public Shared ReadOnly Property EmailProOdesilaniVykazu As String
            Get
                Return DejParamLokal("EmailVykazTo")
            End Get
        End Property

        Public Shared ReadOnly Property EmailJASU As String
            Get
                Return DejParamLokal("EmailJasuTo")
            End Get
        End Property

        Public Shared ReadOnly Property EmailVykazuOtevritPredOdeslanim As Boolean
            Get
                ' This defaults to True. Any registry value other than "1" gives False.
                Return IIf(DejParamLokal("EmailVykazOtevrit", "1") = "1", True, False)
            End Get
        End Property

        Public Shared ReadOnly Property GridBackColor As Integer
            Get
                ' The -1 default is passed as text. The returned string is converted implicitly to
                ' Integer, so a non-numeric registry value throws.
                Return DejParamLokal("GridBackColor", -1)
            End Get
        End Property

#End Region

    End Class

    Public Class SAU


#Region "Funkční správa uživatelů"


        ''' <summary>
        ''' Ověřuje zda má uživatel právo na přístup k dané funkci
        ''' </summary>
        ''' <param name="FxUzivatel">Přihlašovací jméno uživatele ve Fenix</param>
        ''' <param name="KodFunkce">Kód funkce</param>
        ''' <remarks>Implementace FunkcniSpravaUzivatelu.OvereniFunkce</remarks>
        Public Shared Function JeAktivovanaFunkceProUzivatele(FxUzivatel As String, KodFunkce As Integer) As Boolean
            ' Counts the rows joining the user, their groups, the IRE application and the function
            ' code. Any count above zero grants access, so duplicate group memberships still give
            ' True.
            Dim cn As String = "SELECT COUNT(*) " &
                     "FROM skupfun " &
                     "INNER JOIN uzivsk ON(skupfun.id_skup = uzivsk.id_skup) " &
                     "INNER JOIN aplskup ON(aplskup.id_skup = uzivsk.id_skup) " &
                     "INNER JOIN aplikace ON (aplikace.id_apl = aplskup.id_apl)" &
                     "INNER JOIN uzivatel ON (uzivatel.id_uziv = uzivsk.id_uziv) " &
                     "INNER JOIN aplfun ON (aplfun.id_fun = skupfun.id_fun) " &
                     "WHERE aplikace.prefix_apl = 'IRE' AND uzivatel.login_uziv = ? AND aplfun.kod_fun = ?"
            Dim Aktivovana As Boolean = False


            Using db As New OleDbConnection(ConnString)
                db.Open()
                Using cmd As New OleDbCommand(cn, db)
                    cmd.Parameters.Add(New OleDbParameter("login_uziv", OleDbType.VarChar)).Value = FxUzivatel
                    ' The parameters must be added in the order of the ? markers, login first and
                    ' then the function code, because OleDb binds them by position. KodFunkce is
                    ' sent as SmallInt.
                    cmd.Parameters.Add(New OleDbParameter("kod_fun", OleDbType.SmallInt)).Value = KodFunkce
                    ' ExecuteScalar returns Object, and the comparison with 0 relies on late-bound
                    ' conversion of that count.
                    Aktivovana = cmd.ExecuteScalar > 0
                End Using
                db.Close()
            End Using

            Return Aktivovana
        End Function

#End Region

    End Class


End Class
