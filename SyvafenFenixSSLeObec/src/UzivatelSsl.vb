' Reads Fenix users together with their records-service settings (service type, department,
' service login, password, external system identifier) from the uzivatel table, left-joined to
' uzivatel_ssl. Because of the left join, users with no settings row still appear, with empty
' settings. UzivatelSsl is a read-only holder filled either by a single-login query or by the list
' loader. UzivatelSslList builds the listing query for each service type, turns its rows into
' UzivatelSsl objects by column position, and replaces a user's settings row.
Imports Syvafen.Fenix.SSL.eObec.SslConnector
Imports System.Text
Imports System.Data.OleDb

Public Class UzivatelSsl
    Private _IdUzivatel As Integer
    Private _LoginFx As String
    Private _PopisFx As String
    Private _TypSsl As Short
    Private _Odbor As String
    Private _UzivatelSsl As String
    Private _HesloSsl As String = String.Empty
    Private _ixsExt As String

    ''' <summary>
    ''' Lets the list loader build objects straight from its own rows without a query per user.
    ''' </summary>
    Friend Sub New(IdUzivatel As Integer, LoginFx As String, PopisFx As String, TypSsl As Short,
                   UzivatelSsl As String, Odbor As String, hesloSsl As String, ixsExt As String)
        _IdUzivatel = IdUzivatel
        _LoginFx = LoginFx
        _PopisFx = PopisFx
        _TypSsl = TypSsl
        _Odbor = Odbor
        _UzivatelSsl = UzivatelSsl
        _HesloSsl = hesloSsl
        _ixsExt = ixsExt
    End Sub

    ''' <summary>
    ''' If no row matches, the fields keep their defaults: Id 0, TypSsl 0, the password empty and
    ''' the other strings Nothing. If several rows match, the loop overwrites the fields each time,
    ''' so the last row wins.
    ''' </summary>
    Public Sub New(LoginFx As String, TypSsl As ETypSSL, ConStr As String)
        Dim Sql As String
        Sql = "SELECT u.id_uziv, u.login_uziv, u.popis_uziv, typ_ssl,odbor, uzivatel_ssl, heslo_ssl, ginis_ixsext FROM uzivatel u"
        ' When TypSsl is positive, the filter keeps rows of that type plus users with no settings
        ' row (typ_ssl IS NULL). "WHERE 1=1" keeps the AND appended below valid when there is no
        ' filter.
        Sql &= " LEFT JOIN uzivatel_ssl s ON (u.id_uziv=s.id_uziv)" &
          IIf(TypSsl > 0, " WHERE (typ_ssl=" & TypSsl & " OR typ_ssl IS NULL)", " WHERE 1=1").ToString
        Sql &= " AND u.login_uziv=?"

        Using conn As New OleDbConnection(ConStr)
            conn.Open()

            Using comm As New OleDbCommand(Sql, conn)
                ' OleDb binds ? markers by position, so the parameter name is only a label.
                comm.Parameters.Add(New OleDbParameter("login_uziv", OleDbType.VarChar)).Value = LoginFx
                Using reader As OleDbDataReader = comm.ExecuteReader
                    With reader
                        Do While .Read
                            ' The typ_ssl column (item 3) is not read. The stored type comes from
                            ' the argument instead.
                            _IdUzivatel = .Item(0)
                            _LoginFx = .Item(1)
                            _PopisFx = DbFunkce.DbNaString(.Item(2))
                            _TypSsl = TypSsl
                            _Odbor = DbFunkce.DbNaString(.Item(4))
                            _UzivatelSsl = DbFunkce.DbNaString(.Item(5))
                            _HesloSsl = DbFunkce.DbNaString(.Item(6))
                            _ixsExt = DbFunkce.DbNaString(.Item(7))
                        Loop
                    End With
                End Using
            End Using
            conn.Close()
        End Using
    End Sub

    Public ReadOnly Property IdUzivatel As Integer
        Get
            Return _IdUzivatel
        End Get
    End Property
    Public ReadOnly Property LoginFx As String
        Get
            Return _LoginFx
        End Get
    End Property
    Public ReadOnly Property PopisFx As String
        Get
            Return _PopisFx
        End Get
    End Property
    Public ReadOnly Property TypSsl As Short
        Get
            Return _TypSsl
        End Get
    End Property
    Public ReadOnly Property UzivatelSsl As String
        Get
            Return _UzivatelSsl
        End Get
    End Property
    Public ReadOnly Property Odbor As String
        Get
            Return _Odbor
        End Get
    End Property
    Public ReadOnly Property HesloSSL As String
        Get
            Return _HesloSsl
        End Get
    End Property
    Public ReadOnly Property IxsExt As String
        Get
            Return _ixsExt
        End Get
    End Property
    Public ReadOnly Property UzivatelProPosliZpravuVratVysledek As String
        Get
            Return _ixsExt & "\" & Me.UzivatelSsl
        End Get
    End Property
End Class

Public Class UzivatelSslList

    ''' <summary>
    ''' Column positions differ by type, and DejSeznamUzivatelu depends on them. Ginis puts the
    ''' identifier at 4 and the password at 5. eObec puts the department at 4. Athena puts the
    ''' password at 4. Any other type throws. Without a positive type there is no WHERE clause.
    ''' </summary>
    Public Shared Function DejSeznamSelect(ByVal TypSsl As ETypSSL) As String
        Dim sbl As New StringBuilder
        sbl.Append("SELECT u.id_uziv AS Id, u.login_uziv AS Login, u.popis_uziv AS Popis,uzivatel_ssl AS [Uživatel SSL], ")
        Select Case TypSsl
            Case ETypSSL.Ginis
                sbl.Append("ginis_ixsext AS [Identifikátor externího systému], ")
                sbl.Append("heslo_ssl AS [Heslo SSL]")
            Case ETypSSL.eObec
                sbl.Append("odbor AS Odbor")
            Case ETypSSL.Athena
                sbl.Append("heslo_ssl AS [Heslo SSL]")
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", TypSsl))
        End Select
        sbl.Append(" FROM uzivatel u")
        sbl.Append(" LEFT JOIN uzivatel_ssl s ON (u.id_uziv=s.id_uziv)" &
          IIf(TypSsl > 0, " WHERE (typ_ssl=" & TypSsl & " OR typ_ssl IS NULL)", "").ToString)
        sbl.Append(" ORDER BY u.login_uziv")
        Return sbl.ToString
    End Function

    ''' <summary>
    ''' Maps each row by position using the column layout of DejSeznamSelect. Strings not used by
    ''' the type become "". IIf evaluates every argument, so .Item(4) and .Item(FieldCount - 1) are
    ''' read for every type. Each select therefore needs at least five columns, which all three
    ''' layouts have.
    ''' </summary>
    Public Shared Function DejSeznamUzivatelu(ByVal TypSsl As ETypSSL, ByVal conStr As String) As Generic.List(Of UzivatelSsl)
        Dim uziList As New Generic.List(Of UzivatelSsl)

        Using conn As New OleDbConnection(conStr)
            conn.Open()

            Using comm As New OleDbCommand(DejSeznamSelect(TypSsl), conn)
                Using reader As OleDbDataReader = comm.ExecuteReader
                    With reader
                        Do While .Read
                            uziList.Add(New UzivatelSsl(.Item(0), .Item(1),
                                           DbNaString(.Item(2)), TypSsl, DbNaString(.Item(3)),
                                           IIf(TypSsl = ETypSSL.eObec, DbNaString(.Item(4)), ""), IIf(TypSsl = ETypSSL.Ginis, DbNaString(.Item(.FieldCount - 1)), IIf(TypSsl = ETypSSL.Athena, DbNaString(.Item(4)), "")), IIf(TypSsl = ETypSSL.Ginis, DbNaString(.Item(4)), "")))
                        Loop
                    End With
                End Using
            End Using
            conn.Close()
        End Using

        Return uziList
    End Function

    ''' <summary>
    ''' Replaces a user's settings. Every uzivatel_ssl row for idUziv is deleted, of any type, and
    ''' then a single row is inserted. The two statements run without a transaction. If the insert
    ''' throws, the delete stays done.
    ''' </summary>
    Public Shared Sub AktualizujUzivatele(idUziv As Integer, TypSsl As ETypSSL, odbor As String, uzivatelSsl As String, conStr As String, passwordSsl As String, ixsExt As String)
        Try
            Using conn As New OleDbConnection(conStr)
                conn.Open()

                ' The delete has no parameters because the id is concatenated. The same command is
                ' then reused for the insert, and its parameters are added in column order because
                ' OleDb binds ? by position.
                Using comm As New OleDbCommand("DELETE uzivatel_ssl WHERE id_uziv=" & idUziv.ToString, conn)
                    comm.ExecuteNonQuery()

                    comm.CommandText = "INSERT INTO uzivatel_ssl (id_uziv, typ_ssl, odbor, uzivatel_ssl, heslo_ssl, ginis_ixsext) VALUES (?, ?, ?, ?, ?, ?)"
                    comm.Parameters.Add(New OleDbParameter("id_uziv", OleDbType.Integer)).Value = idUziv
                    comm.Parameters.Add(New OleDbParameter("typ_ssl", OleDbType.SmallInt)).Value = CType(TypSsl, Int16)
                    comm.Parameters.Add(New OleDbParameter("odbor", OleDbType.VarChar)).Value = odbor
                    comm.Parameters.Add(New OleDbParameter("uzivatel_ssl", OleDbType.VarChar)).Value = uzivatelSsl
                    comm.Parameters.Add(New OleDbParameter("heslo_ssl", OleDbType.VarChar)).Value = passwordSsl
                    comm.Parameters.Add(New OleDbParameter("ginis_ixsext", OleDbType.VarChar)).Value = ixsExt
                    comm.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Chyba při ukládání uživatele do databáze.")
            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine(ex.Message)
            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine(ex.ToString)
            MsgBox(sb.ToString, MsgBoxStyle.Critical, "Chyba ukládání")
        End Try

    End Sub
End Class
