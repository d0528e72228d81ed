' Loads and deletes notification subscribers and the subjects they follow, working directly
' against ire_predplatitel, ire_subjekty_predplatitele and ire_sledovany_subjekt through OleDb.
' DejSeznam returns a bindable list of subscribers, filtered by active state and optionally by the
' owning user's login. DejSeznamSledovanychSubjektu takes such a list and returns the distinct
' subjects followed by any of them. The list also implements BindingList sorting so bound grids
' can sort by column.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient
Public Class PredplatitelNotifikaciSeznam
   Inherits BindingList(Of PredplatitelNotifikaci)

   Public Shared Function DejSeznam(ByVal stav As PredplatitelNotifikaci.EStavPredplatitele, Optional ByVal loginFx As String = "") As PredplatitelNotifikaciSeznam
      Dim seznam As New PredplatitelNotifikaciSeznam()
      Dim sql As String = "SELECT id_predplatitel, ico, nazev, email, neaktivni, poznamka, typ_reportu, p.id_uziv, datum_odeslani_emailu FROM ire_predplatitel p"
      ' The user table is joined only when filtering by login, since login_uziv is read from it.
      If (loginFx.Length > 0) Then
         sql &= " LEFT JOIN uzivatel u ON (p.id_uziv = u.id_uziv)"
      End If
      ' The always-true condition lets each optional filter be appended with " AND" regardless of
      ' which filters apply.
      sql &= " WHERE 1 = 1"
      ' _Všichni_ adds no filter; Neaktivní keeps rows with neaktivni = 1, and any other state
      ' keeps rows with 0.
      If (stav <> PredplatitelNotifikaci.EStavPredplatitele._Všichni_) Then
         sql &= " AND neaktivni = " & IIf(stav = PredplatitelNotifikaci.EStavPredplatitele.Neaktivní, "1", "0").ToString
      End If
      If (loginFx.Length > 0) Then
         sql &= " AND login_uziv = ?"
      End If
      sql &= " ORDER BY nazev"
      Using conn As New OleDbConnection(ConnectionKeeper.ConnString)
         conn.Open()
         Using cmd As New OleDbCommand(sql, conn)
            If (loginFx.Length > 0) Then
               ' This is the only positional parameter, matching the single ? added above when a
               ' login is given.
               cmd.Parameters.Add(New OleDbParameter("login_uziv", OleDbType.VarChar)).Value = loginFx
            End If
            Using dr As OleDbDataReader = cmd.ExecuteReader()
               While (dr.Read())
                  Dim datumPoslednihoPosloaniEmailuPredplatiteli As Nullable(Of Date) = DbVal.ToNullDate(dr("datum_odeslani_emailu"))
                  ' Columns 0 to 5 are read by position in SELECT order; neaktivni becomes True
                  ' for any numeric value above zero, so 1 or 2 gives True and 0 gives False.
                  seznam.Add(New PredplatitelNotifikaci(CInt(dr(0)), dr(1).ToString(), dr(2).ToString(), dr(3).ToString(), CBool(IIf(Val(dr(4)) > 0, True, False)), dr(5).ToString(), CType(DbVal.ToInt(dr("typ_reportu")), PredplatitelNotifikaci.ETypReportu), DbVal.ToInt(dr("id_uziv")), datumPoslednihoPosloaniEmailuPredplatiteli))
               End While
            End Using
         End Using
         conn.Close()
      End Using
      Return seznam
   End Function

   Public Shared Sub DbVymazat(ByVal idPredplatitel As Integer)
      ' The name is read before deleting because it is needed for the event log entry after the
      ' row is gone.
      Dim nazev As String = New PredplatitelNotifikaci(idPredplatitel).Nazev
      Using conn As New OleDbConnection(ConnectionKeeper.ConnString)
         conn.Open()
         Dim sql As String = "DELETE ire_predplatitel WHERE id_predplatitel=?"
         Using cmd As New OleDbCommand(sql, conn)
            cmd.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = idPredplatitel
            cmd.ExecuteNonQuery()

            ' The command keeps its id parameter, so the same value now removes the subscriber's
            ' links to followed subjects.
            cmd.CommandText = "DELETE ire_subjekty_predplatitele WHERE id_predplatitel=?"
            cmd.ExecuteNonQuery()
         End Using
         conn.Close()
      End Using
      ' The deletion is recorded as a subscriber-administration event carrying the subscriber's
      ' name.
      Call UdalostList.ZapisUdalost("Byl vymazán předplatitel: " & nazev, Udalost.ETypUdalosti.Správa_předplatitelů, 0D, False)
   End Sub

   Public Shared Function DejSeznamSledovanychSubjektu(ByVal seznamPredplatitelu As PredplatitelNotifikaciSeznam) As SledovanySubjektList
      Dim seznam As New SledovanySubjektList
      ' An empty subscriber list returns an empty result without querying, which also avoids an
      ' empty IN () clause.
      If (seznamPredplatitelu.Count > 0) Then
         Dim pom As String = ""
         For Each pred As PredplatitelNotifikaci In seznamPredplatitelu
            pom &= pred.Id.ToString & ","
         Next
         ' For subscribers with ids 3 and 7, the loop yields "3,7,", and trimming the last comma
         ' gives "3,7" for the IN clause.
         If (pom.EndsWith(",")) Then pom = pom.Remove(pom.Length - 1, 1)

         ' DISTINCT keeps a subject followed by several of the given subscribers from appearing
         ' more than once.
         Dim sql As String = "SELECT DISTINCT ss.id_sledovany_subjekt, id_ext_sub ,ico_subjektu ,rc_subjektu,nazev_subjektu, ss.jmeno,"
         sql &= "sledovan_od,id_stav_konkursu,stav_od, typ_ext_sub, pohd.narozeni, id_stav_konkursu_predchozi, stav_od_predchozi, datum_overeni, url_detail_rizeni "
         sql &= " FROM ire_sledovany_subjekt ss "
         sql &= " JOIN ire_subjekty_predplatitele sp ON (ss.id_sledovany_subjekt=sp.id_sledovany_subjekt)"
         ' Birth dates are joined only for subjects whose typ_ext_sub is 2; for other types column
         ' 10 is null and datumNarozeni stays empty.
         sql &= " LEFT JOIN poh_dluznik pohd ON ss.id_ext_sub = pohd.dluznik AND ss.typ_ext_sub = 2"
         sql &= " WHERE sp.id_predplatitel IN (" & pom & ") ORDER BY nazev_subjektu"

         Using conn As New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open()
            Using cmd As New OleDbCommand(sql, conn)
               Using dr As OleDbDataReader = cmd.ExecuteReader()
                  While (dr.Read())

                     Dim datumNarozeni As Nullable(Of Date) = DbVal.ToNullDate(dr(10))
                     Dim idStavKonkursuPredchozi As Nullable(Of Integer) = DbTools.ToNullableInteger(dr(11))
                     Dim stavKonkursuPredchozi As StavKonkursu = Nothing
                     ' A previous-state object is built only when the previous state id is
                     ' present; otherwise Nothing is passed.
                     If (idStavKonkursuPredchozi.HasValue) Then
                        stavKonkursuPredchozi = New StavKonkursu(idStavKonkursuPredchozi.Value)
                     End If
                     Dim stavKonkursuOdPredchozi As Nullable(Of Date) = DbVal.ToNullDate(dr(12))
                     Dim datumOvereni As Nullable(Of Date) = DbVal.ToNullDate(dr(13))
                     Dim urlDetailRizeni As String = DbVal.ToStr(dr(14))

                     seznam.Add(New SledovanySubjekt(CInt(dr(0)), DbVal.ToInt(dr(1)), DbVal.ToStr(dr(2)), DbVal.ToStr(dr(3)), DbVal.ToStr(dr(4)), DbVal.ToStr(dr(5)), DbVal.ToDate(dr(6)), New StavKonkursu(DbVal.ToInt(dr(7))), DbVal.ToDate(dr(8)), CType(DbVal.ToInt(dr(9)), SledovanySubjekt.ETypExtSubjektu), datumNarozeni, stavKonkursuPredchozi, stavKonkursuOdPredchozi, datumOvereni, urlDetailRizeni))
                  End While
               End Using
            End Using
            conn.Close()
         End Using
      End If
      Return seznam
   End Function

#Region " Zbytek Listu "
   Private _Sorted As Boolean = False
   Private _SortDirection As ListSortDirection
   Private _SortProperty As PropertyDescriptor
   Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
      ' Sorting happens only when the underlying Items collection is a List; otherwise the list is
      ' reported as unsorted. Either way, a Reset notification follows so bound controls reload
      ' all rows.
      Dim list As List(Of PredplatitelNotifikaci) = TryCast(Items, List(Of PredplatitelNotifikaci))
      If list Is Nothing Then
         _Sorted = False
      Else
         _SortDirection = direction
         _SortProperty = prop
         Dim comp As New PropertyComparer(Of PredplatitelNotifikaci)(prop, direction)
         list.Sort(comp)
         _Sorted = True
      End If
      ' Raise an event indicating 
      ' that this list has changed.
      OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
   End Sub

   Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
      Get
         Return True
      End Get
   End Property

   Protected Overrides ReadOnly Property IsSortedCore() As Boolean
      Get
         Return _Sorted
      End Get
   End Property

   ''' <summary>
   ''' Only the flag is cleared; items stay in their sorted order and no change notification is
   ''' raised.
   ''' </summary>
   Protected Overrides Sub RemoveSortCore()
      _Sorted = False
   End Sub

   Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
      Get
         Return _SortDirection
      End Get
   End Property

   Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
      Get
         Return _SortProperty
      End Get
   End Property

#End Region
End Class
