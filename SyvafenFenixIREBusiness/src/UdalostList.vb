' Writes to and queries the ire_log event table over OleDb. ZapisUdalost inserts one row inside a
' transaction, swallows any insert failure, and then, unless suppressed, also passes the
' description to Udalostnik for the wFenix log. DejSeznamUdalosti builds a filtered query and maps
' its rows into Udalost objects. Two further queries list the distinct users and computers in the
' log, with an optional leading all-entry.
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports Syvafen.Fenix.SpolecneKlient

Public Class UdalostList
#Region "Zápis"

    ''' <summary>
    ''' ICO defaults to 0 and is stored as 0 when not given; DejSeznamUdalosti turns that 0 back
    ''' into an empty ICO.
    ''' </summary>
    Public Shared Sub ZapisUdalost(UdalostPopis As String, _
                                   TypUdalosti As Udalost.ETypUdalosti, _
                                   Optional ICO As Decimal = Nothing, Optional LogFenixNezapisovat As Boolean = Nothing)
        Dim transakce As OleDbTransaction = Nothing

        ' Either a True argument or the global LogFenixNeukladat setting is enough to skip the
        ' wFenix log write at the end.
        LogFenixNezapisovat = LogFenixNezapisovat Or Nastaveni.Globalni.LogFenixNeukladat

        Using cn As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            Try
                cn.Open()
                Dim uzivFree As String = " "
                ' Appending a space before Left keeps the value at least one character long and
                ' caps it at 40. With no logged-in user, the value is a single space.
                If PrihlasenaOsoba.UzivatelFx IsNot Nothing _
                Then uzivFree = Left(PrihlasenaOsoba.UzivatelFx.Login & " ", 40)

                transakce = cn.BeginTransaction(IsolationLevel.ReadCommitted)

                Dim id_log As Integer = CInt(SpojeniDb.GetNextID("ire_log", "id_log", cn, transakce))
                Using cmd As New OleDbCommand("INSERT INTO ire_log (id_log, ico, typ, uzivatel, pocitac, datumcas, popis) VALUES(?, ?,?, ?, ?,?, ?)", cn, transakce)
                    cmd.Parameters.Add(New OleDbParameter("@id_log", OleDbType.Integer)).Value = id_log
                    cmd.Parameters.Add(New OleDbParameter("@ico", OleDbType.Decimal)).Value = ICO
                    cmd.Parameters.Add(New OleDbParameter("@typ", OleDbType.SmallInt)).Value = CShort(TypUdalosti)
                    cmd.Parameters.Add(New OleDbParameter("@uzivatel", OleDbType.VarChar)).Value = uzivFree
                    cmd.Parameters.Add(New OleDbParameter("@pocitac", OleDbType.VarChar)).Value = Left(My.Computer.Name & " ", 30)
                    cmd.Parameters.Add(New OleDbParameter("@datumcas", OleDbType.Date)).Value = Now
                    ' This follows the same padding rule, capped at 255 characters; for example,
                    ' an empty description is stored as a single space.
                    cmd.Parameters.Add(New OleDbParameter("@udalost", OleDbType.VarChar)).Value = Left(UdalostPopis & " ", 255)
                    cmd.ExecuteNonQuery()
                    transakce.Commit()
                End Using
            Catch ex As Exception
                Try
                    If transakce IsNot Nothing Then transakce.Rollback()
                Catch
                End Try
            End Try
        End Using
        ' při logování stavu nastaveného opakovaně uvnitř konkursu / vs
        ' nepíšeme do událostí, jen do wFenix logu
        If Not LogFenixNezapisovat Then
            ' Unlike the insert above, this call can throw, because Udalostnik rethrows any error
            ' other than a key collision.
            Udalostnik.LogFenixEvent(UdalostPopis)
        End If
    End Sub
#End Region

#Region "Seznam"

    ''' <summary>
    ''' The defaults mean no filter: ICO -1, Typ 0 (_Všechny), and empty strings for user, computer
    ''' and description text.
    ''' </summary>
    Public Shared Function DejSeznamUdalosti(OdData As DateTime, DoData As Date, Optional ICO As Decimal = -1,
                                             Optional Typ As Udalost.ETypUdalosti = Nothing, Optional Uzivatel As String = "",
                                             Optional Pocitac As String = "", Optional PopisObsahuje As String = "") As List(Of Udalost)
        Dim list As New List(Of Udalost)
        Dim iNewItem As Udalost
        Dim iCmdText As String = "SELECT id_log, ico, typ, uzivatel, pocitac, datumcas, popis FROM ire_log"
        iCmdText &= " WHERE datumcas >= ? AND datumcas <= ?"

        ' OleDb binds ? markers by position, so these If tests and the parameter Add calls below
        ' must stay in the same order.
        If ICO <> -1 Then iCmdText &= " AND ico=? "
        If Typ <> 0 Then iCmdText &= " AND typ=? "
        If Uzivatel <> "" Then iCmdText &= " AND uzivatel=? "
        If Pocitac <> "" Then iCmdText &= " AND pocitac=? "
        If PopisObsahuje <> "" Then iCmdText &= " AND popis LIKE ? "

        iCmdText &= " ORDER BY datumcas DESC"

        Using spojeni As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            spojeni.Open()
            Using prikaz As New OleDbCommand(iCmdText, spojeni)
                prikaz.Parameters.Add(New OleDbParameter("cas_od", OleDbType.Date)).Value = OdData.Date
                ' OdData is cut to midnight and DoData moved to the next midnight, compared with
                ' <=. For example, day D at 15:00 to day E covers D 00:00 through E+1 00:00
                ' inclusive.
                prikaz.Parameters.Add(New OleDbParameter("cas_do", OleDbType.Date)).Value = DateAdd(DateInterval.Day, 1, DoData.Date)
                If ICO <> -1 Then prikaz.Parameters.Add(New OleDbParameter("ico", OleDbType.Decimal)).Value = ICO
                If Typ <> 0 Then prikaz.Parameters.Add(New OleDbParameter("typ", OleDbType.SmallInt)).Value = Typ
                If Uzivatel <> "" Then prikaz.Parameters.Add(New OleDbParameter("uzivatel", OleDbType.VarChar)).Value = Uzivatel
                If Pocitac <> "" Then prikaz.Parameters.Add(New OleDbParameter("pocitac", OleDbType.VarChar)).Value = Pocitac
                ' Wrapping the text in % matches it anywhere in popis; % or _ inside the text keep
                ' their LIKE meaning.
                If PopisObsahuje <> "" Then prikaz.Parameters.Add(New OleDbParameter("popis", OleDbType.VarChar)).Value = "%" & PopisObsahuje & "%"

                Using dr As OleDbDataReader = prikaz.ExecuteReader()
                    With dr
                        While .Read()
                            ' An ico of 0, as written by ZapisUdalost when no ICO is given,
                            ' becomes an empty string, which Udalost.ICO then shows as empty
                            ' instead of 00000000.
                            iNewItem = New Udalost(CType(dr(0), Integer),
                                                   IIf(CType(dr(1), Integer) = 0, "", dr(1).ToString).ToString,
                                                   CType(dr(2), Integer),
                                                   dr(3).ToString,
                                                   dr(4).ToString,
                                                   DbVal.ToDate(dr(5)),
                                                   DbVal.ToStr(dr(6)))
                            list.Add(iNewItem)
                        End While
                    End With
                End Using
            End Using
            spojeni.Close()
        End Using
        Return list
    End Function

    ''' <summary>
    ''' Zjistí a vrátí seznam uživatelů, kteří kdy něco spustili v této aplikaci.
    ''' </summary>
    ''' <param name="VcetneVsichni">Na první místo seznamu vloží texzt "(všichni)".</param>
    Public Shared Function DejSeznamUzivateluUdalosti(VcetneVsichni As Boolean) As List(Of String)
        Dim uziv As New List(Of String)

        ' Non-admins get only their own login and never the all-entry. UzivatelFx is read here
        ' without a null check, so a logged-in user is a precondition.
        If Not PrihlasenaOsoba.UzivatelFx.JeAdmin Then
            uziv.Add(PrihlasenaOsoba.UzivatelFx.Login)
            Return uziv
        End If

        If VcetneVsichni Then
            uziv.Add("(všichni)")
        End If
        ' Values come back as stored, after ZapisUdalost has applied its padding and 40-character
        ' cut.
        Const CMD_TEXT As String = "SELECT DISTINCT uzivatel FROM ire_log ORDER BY uzivatel"
        Using spojeni As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            spojeni.Open()
            Using prikaz As New OleDbCommand(CMD_TEXT, spojeni)
                Using dr As OleDbDataReader = prikaz.ExecuteReader()
                    With dr
                        While .Read()
                            uziv.Add(dr(0).ToString)
                        End While
                    End With
                End Using
            End Using
            spojeni.Close()
        End Using
        Return uziv
    End Function

    ''' <summary>
    ''' Zjistí a vrátí seznam počítačů, ze kterých kdy něco spustili v této aplikaci.
    ''' </summary>
    ''' <param name="VcetneVsichni">Na první místo seznamu vloží text "(všechny)".</param>
    Public Shared Function DejSeznamPocitacuUdalosti(VcetneVsichni As Boolean) As List(Of String)
        ' Unlike the user list, this list is not limited for non-admins.
        Dim pocitac As New List(Of String)
        If VcetneVsichni Then
            pocitac.Add("(všechny)")
        End If
        Const CMD_TEXT As String = "SELECT DISTINCT pocitac FROM ire_log ORDER BY pocitac"

        Using spojeni As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            spojeni.Open()
            Using prikaz As New OleDbCommand(CMD_TEXT, spojeni)
                Using dr As OleDbDataReader = prikaz.ExecuteReader()
                    With dr
                        While .Read()
                            pocitac.Add(dr(0).ToString)
                        End While
                    End With
                End Using
            End Using
            spojeni.Close()
        End Using
        Return pocitac
    End Function

#End Region

End Class
