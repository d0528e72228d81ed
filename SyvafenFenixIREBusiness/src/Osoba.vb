' Loads tracked subjects from the ire_sledovany_subjekt table into a sortable, duplicate-aware
' binding list, and reads summary counts from the same database. Each shared loader builds its SQL
' text from its flags, opens its own OleDb connection from ConnectionKeeper.ConnString, binds
' positional parameters in the order their "?" marks appear, and maps every row by column index
' into a SledovanySubjekt. SledovanySubjektList adds sorting through a PropertyComparer and
' merging by Id. Statistika fills its counters from the constructor and again on each Refresh
' call.
Imports Syvafen.Fenix.SpolecneKlient
Imports System.Data.SqlClient
Imports System.Decimal

''' <summary>
''' Binding list that can be sorted on any bound property and that refuses a second subject with an
''' Id already in the list.
''' </summary>
Public Class SledovanySubjektList
    Inherits System.ComponentModel.BindingList(Of SledovanySubjekt)
    ''' <summary>
    ''' Set only after a sort has actually been applied to the underlying list, and cleared again by
    ''' RemoveSortCore.
    ''' </summary>
    Private _Sorted As Boolean = False
    Private _SortDirection As System.ComponentModel.ListSortDirection
    Private _SortProperty As System.ComponentModel.PropertyDescriptor
    
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        ' Items is the list the BindingList wraps; with the parameterless constructor it is a
        ' List(Of T), which can be sorted in place. Any other backing list is left unsorted and
        ' reported as unsorted.
        Dim list As List(Of SledovanySubjekt) = TryCast(Me.Items, List(Of SledovanySubjekt))
        If (list Is Nothing) Then
            _Sorted = False
        Else
            _SortDirection = direction
            _SortProperty = prop
            ' Sorting the backing list directly reorders the items without raising an event for
            ' each move.
            Dim pc As New PropertyComparer(Of SledovanySubjekt)(prop, direction)
            list.Sort(pc)
            _Sorted = True
        End If
        
        ' A single Reset notification tells bound controls to reload the whole list, because the
        ' earlier in-place sort raised no events. It is raised even when no sort took place.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))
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
    ''' Only the flag is cleared. Items keep their current sorted order.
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
    
    ''' <summary>
    ''' Returns True when the subject was appended and False when one with the same Id is already
    ''' present. Each call scans the whole list.
    ''' </summary>
    Public Function AddNonExisting(ByVal sledovanySubjekt As SledovanySubjekt) As Boolean
        If Me.Any(Function(ss) ss.Id = sledovanySubjekt.Id) Then
            Return False
            
        Else
            Me.Add(sledovanySubjekt)
            Return True
        End If
        
    End Function
    
    ''' <summary>
    ''' Merges another list one subject at a time. Duplicates inside the incoming list are also
    ''' dropped: if it holds two subjects with Id 7 and the target holds none, the first is added
    ''' and the second is skipped.
    ''' </summary>
    Public Sub AddNonExisting(ByVal seznamSledovanySubjekt As SledovanySubjektList)
        For Each ss As SledovanySubjekt In seznamSledovanySubjekt
            AddNonExisting(ss)
        Next
        
    End Sub
    
    ''' <summary>
    ''' vJakykolivZaznam takes precedence: when it is True, vStavKonkursu is ignored and only rows
    ''' with id_stav_konkursu above 0 are returned. When it is False and the filter is _Všichni_, no
    ''' state condition is added at all. jenBezPredplatitele keeps only subjects with no row in
    ''' ire_subjekty_predplatitele. Results are ordered by nazev_subjektu.
    ''' </summary>
    Public Shared Function DejSeznamSledovanychSubjektu(ByVal vStavKonkursu As StavKonkursu.EStavIsirFiltr, ByVal vJakykolivZaznam As Boolean, ByVal jenBezPredplatitele As Boolean) As SledovanySubjektList
        Dim seznamSledovanychSubjektu As SledovanySubjektList = New SledovanySubjektList
        Dim sql As String = "SELECT id_sledovany_subjekt, id_ext_sub, ico_subjektu, rc_subjektu, nazev_subjektu, iss.jmeno, sledovan_od, id_stav_konkursu, stav_od, typ_ext_sub, pohd.narozeni, id_stav_konkursu_predchozi, stav_od_predchozi, datum_overeni, url_detail_rizeni "
        ' "WHERE 1 = 1" lets every optional filter below be appended as " AND ...". The LEFT JOIN
        ' keeps all subjects but matches poh_dluznik only for typ_ext_sub 2, so narozeni can be
        ' filled only for that type.
        sql = (sql & " FROM ire_sledovany_subjekt iss LEFT JOIN poh_dluznik pohd ON iss.id_ext_sub = pohd.dluznik AND iss.typ_ext_sub = 2 WHERE 1 = 1 ")
        If vJakykolivZaznam Then
            sql = (sql & (" AND id_stav_konkursu > " & 0.ToString))
        Else
            If (vStavKonkursu <> StavKonkursu.EStavIsirFiltr._Všichni_) Then
                sql = (sql & " AND id_stav_konkursu=?")
            End If
            
        End If
        
        If jenBezPredplatitele Then
            sql = (sql & " AND id_sledovany_subjekt NOT IN (SELECT id_sledovany_subjekt FROM ire_subjekty_predplatitele)")
        End If
        
        sql = (sql & " ORDER BY nazev_subjektu")
        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open
            Using comm As OleDbCommand = New OleDbCommand(sql, conn)
                ' This must test the same condition that appended "?" above. OleDb binds
                ' parameters by position, so a parameter without its marker, or a marker without
                ' its parameter, fails at execution.
                If (Not (vJakykolivZaznam) AndAlso (vStavKonkursu <> StavKonkursu.EStavIsirFiltr._Všichni_)) Then
                    comm.Parameters.Add(New OleDbParameter("id_stav_konkursu", OleDbType.Integer)).Value = CInt(vStavKonkursu)
                End If
                
                Using myReader As OleDbDataReader = comm.ExecuteReader
                    Dim reader As OleDbDataReader = myReader
                    Do While reader.Read
                        ' Columns are read by index, so the numbers here must follow the order of
                        ' the SELECT list: 10 is narozeni, 11 to 14 are the previous-state fields,
                        ' date of check and URL.
                        Dim narozeni As Date? = ToNullDate(reader(10))
                        Dim id_stav_konkursu_predchozi As Integer? = ToNullableInteger(reader(11))
                        ' The previous state stays Nothing when its column yields no value. A
                        ' StavKonkursu is built only from an actual id.
                        Dim iscp As StavKonkursu = Nothing
                        If id_stav_konkursu_predchozi.HasValue Then
                            iscp = New StavKonkursu(id_stav_konkursu_predchozi.Value)
                        End If
                        
                        Dim stav_od_predchozi As Date? = ToNullDate(reader(12))
                        Dim datum_overeni As Date? = ToNullDate(reader(13))
                        Dim url_detail_rizeni As String = ToStr(reader(14))
                        ' Argument order follows the SledovanySubjekt constructor. Column 0 is
                        ' cast directly, and column 9 is converted to the ETypExtSubjektu enum.
                        seznamSledovanychSubjektu.Add(New SledovanySubjekt(CType(reader(0),Integer), ToInt(reader(1)), ToStr(reader(2)), ToStr(reader(3)), ToStr(reader(4)), ToStr(reader(5)), ToDate(reader(6)), New StavKonkursu(ToInt(reader(7))), ToDate(reader(8)), CType(ToInt(reader(9)),SledovanySubjekt.ETypExtSubjektu), narozeni, iscp, stav_od_predchozi, datum_overeni, url_detail_rizeni))
                    Loop
                End Using
            End Using
            
            conn.Close
        End Using
        
        Return seznamSledovanychSubjektu
    End Function
    
    ''' <summary>
    ''' Calls the full overload with the _Všichni_ filter and False, so no state condition is added
    ''' and every state, including 0, is returned.
    ''' </summary>
    Public Shared Function DejSeznamSledovanychSubjektuPredplatitele(ByVal idPredplatitel As Integer) As SledovanySubjektList
        Return DejSeznamSledovanychSubjektuPredplatitele(idPredplatitel, StavKonkursu.EStavIsirFiltr._Všichni_, False)
    End Function
    
    ''' <summary>
    ''' Same row mapping as DejSeznamSledovanychSubjektu, limited to subjects joined to
    ''' idPredplatitel through ire_subjekty_predplatitele, with the same precedence between
    ''' jakykolivZaznamVIsir and vStavKonkursu.
    ''' </summary>
    Public Shared Function DejSeznamSledovanychSubjektuPredplatitele(ByVal idPredplatitel As Integer, ByVal vStavKonkursu As StavKonkursu.EStavIsirFiltr, ByVal jakykolivZaznamVIsir As Boolean) As SledovanySubjektList
        Dim seznamSledovanychSubjektu As SledovanySubjektList = New SledovanySubjektList
        Dim sql As String = "SELECT ss.id_sledovany_subjekt, id_ext_sub, ico_subjektu, rc_subjektu, nazev_subjektu, ss.jmeno, sledovan_od, id_stav_konkursu, stav_od, typ_ext_sub, pohd.narozeni, id_stav_konkursu_predchozi, stav_od_predchozi, datum_overeni, url_detail_rizeni "
        ' id_sledovany_subjekt is prefixed with ss because both joined tables have that column.
        sql = (sql & " FROM ire_sledovany_subjekt ss JOIN ire_subjekty_predplatitele sp ON (ss.id_sledovany_subjekt=sp.id_sledovany_subjekt) LEFT JOIN poh_dluznik pohd ON ss.id_ext_sub = pohd.dluznik AND ss.typ_ext_sub = 2 WHERE sp.id_predplatitel=? ")
        If jakykolivZaznamVIsir Then
            sql = (sql & (" AND id_stav_konkursu > " & 0.ToString))
        Else
            If (vStavKonkursu <> StavKonkursu.EStavIsirFiltr._Všichni_) Then
                sql = (sql & " AND id_stav_konkursu=?")
            End If
            
        End If
        
        sql = (sql & " ORDER BY nazev_subjektu")
        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open
            Using comm As OleDbCommand = New OleDbCommand(sql, conn)
                ' Added first because its "?" comes before the optional state marker. For example,
                ' with a state filter set, the command carries two parameters: the subscriber id
                ' and then the state.
                comm.Parameters.Add(New OleDbParameter("id_predplatitel", OleDbType.Integer)).Value = idPredplatitel
                If (Not (jakykolivZaznamVIsir) AndAlso (vStavKonkursu <> StavKonkursu.EStavIsirFiltr._Všichni_)) Then
                    comm.Parameters.Add(New OleDbParameter("id_stav_konkursu", OleDbType.Integer)).Value = CInt(vStavKonkursu)
                End If
                
                Using myReader As OleDbDataReader = comm.ExecuteReader
                    Dim reader As OleDbDataReader = myReader
                    Do While reader.Read
                        Dim narozeni As Date? = ToNullDate(reader(10))
                        Dim id_stav_konkursu_predchozi As Integer? = ToNullableInteger(reader(11))
                        Dim iscp As StavKonkursu = Nothing
                        If id_stav_konkursu_predchozi.HasValue Then
                            iscp = New StavKonkursu(id_stav_konkursu_predchozi.Value)
                        End If
                        
                        Dim stav_od_predchozi As Date? = ToNullDate(reader(12))
                        Dim datum_overeni As Date? = ToNullDate(reader(13))
                        Dim url_detail_rizeni As String = ToStr(reader(14))
                        seznamSledovanychSubjektu.Add(New SledovanySubjekt(CType(reader(0),Integer), ToInt(reader(1)), ToStr(reader(2)), ToStr(reader(3)), ToStr(reader(4)), ToStr(reader(5)), ToDate(reader(6)), New StavKonkursu(ToInt(reader(7))), ToDate(reader(8)), CType(ToInt(reader(9)),SledovanySubjekt.ETypExtSubjektu), narozeni, iscp, stav_od_predchozi, datum_overeni, url_detail_rizeni))
                    Loop
                End Using
            End Using
            
            conn.Close
        End Using
        
        Return seznamSledovanychSubjektu
    End Function
    
    ''' <summary>
    ''' Looks up by ico_subjektu when typKlice is ICO and by rc_subjektu for any other key type. The
    ''' column name is placed in the SQL text, and the key value is sent as a parameter.
    ''' </summary>
    Public Shared Function DejIdSledovanehoSubjektuDleKlice(ByVal klic As String, ByVal typKlice As SledovanySubjekt.ETypKlice) As Integer
        Dim idSledovanehoSubjektu As Integer = 0
        Dim sql As String = "SELECT id_sledovany_subjekt FROM ire_sledovany_subjekt "
        ' IIf returns Object, so ToString is needed to join the chosen column name into the
        ' string.
        sql = (sql & (" WHERE " & IIf((typKlice = SledovanySubjekt.ETypKlice.ICO), "ico_subjektu", "rc_subjektu").ToString & " =?"))
        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open
            Using comm As OleDbCommand = New OleDbCommand(sql, conn)
                comm.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klic
                Using myReader As OleDbDataReader = comm.ExecuteReader
                    Dim reader As OleDbDataReader = myReader
                    ' Returns 0 when nothing matches. If several rows match, each overwrites the
                    ' previous one, so the id of the last row read is returned.
                    Do While reader.Read
                        idSledovanehoSubjektu = ToInt(reader(0))
                    Loop
                End Using
            End Using
            
            conn.Close
        End Using
        
        Return idSledovanehoSubjektu
    End Function
    
    ''' <summary>
    ''' Same contract as the key lookup: 0 when no row matches, otherwise the id of the last
    ''' matching row read.
    ''' </summary>
    Public Shared Function DejIdSledovanehoSubjektuDleIdExtSubj(ByVal idExtSubjektu As Integer, ByVal typExtSubjektu As SledovanySubjekt.ETypExtSubjektu) As Integer
        Dim idSledovanehoSubjektu As Integer = 0
        Dim sql As String = "SELECT id_sledovany_subjekt FROM ire_sledovany_subjekt WHERE id_ext_sub=? AND typ_ext_sub=? "
        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open
            Using comm As OleDbCommand = New OleDbCommand(sql, conn)
                comm.Parameters.Add(New OleDbParameter("id_ext_sub", OleDbType.Integer)).Value = idExtSubjektu
                ' Parameters are added in the order of the "?" marks: id_ext_sub and then
                ' typ_ext_sub, with the enum passed as a SmallInt.
                comm.Parameters.Add(New OleDbParameter("typ_ext_sub", OleDbType.SmallInt)).Value = CShort(typExtSubjektu)
                Using myReader As OleDbDataReader = comm.ExecuteReader
                    Dim reader As OleDbDataReader = myReader
                    Do While reader.Read
                        idSledovanehoSubjektu = ToInt(reader(0))
                    Loop
                End Using
            End Using
            
            conn.Close
        End Using
        
        Return idSledovanehoSubjektu
    End Function
End Class


''' <summary>
''' COM-visible holder of database totals. Its values are filled when the object is created and
''' again whenever Refresh is called.
''' </summary>
<Microsoft.VisualBasic.ComClassAttribute("0bc319fc-738c-443f-9b3c-ccd5042e1d9a", "1c75e83f-b246-49f8-a79a-345c8871d3c0", "0603bf78-ea6c-4fa4-a49e-17ab5541a166")>  _
Public Class Statistika
    
    Public Const ClassId As String = "0bc319fc-738c-443f-9b3c-ccd5042e1d9a"
    
    Public Const InterfaceId As String = "1c75e83f-b246-49f8-a79a-345c8871d3c0"
    
    Public Const EventsId As String = "0603bf78-ea6c-4fa4-a49e-17ab5541a166"
    
    ''' <summary>
    ''' Initial value of DatumPosledniAktualizace, kept until Refresh finds a row in
    ''' ire_aktualizace.
    ''' </summary>
    Public Const MIN_DATE As Date = #1/1/1753#
    
    Private _DatumPosledniAktualizace As Date
    
    Private _PocetUdalosti As Integer
    
    Private _LastId As Integer
    
    Private _PocetOsob As Integer
    
    Private _PocetUnikatnichDluzniku As Integer
    
    ''' <summary>
    ''' The defaults are assigned before Refresh runs. If ire_aktualizace has no rows, the date
    ''' keeps MIN_DATE and LastId keeps -1.
    ''' </summary>
    Public Sub New()
        MyBase.New
        _DatumPosledniAktualizace = MIN_DATE
        _PocetUdalosti = 0
        _LastId = -1
        _PocetOsob = 0
        _PocetUnikatnichDluzniku = 0
        Me.Refresh
    End Sub
    
    Public ReadOnly Property DatumPosledniAktualizace() As Date
        Get
            Return _DatumPosledniAktualizace
        End Get
    End Property
    
    Public ReadOnly Property PocetUdalosti() As Integer
        Get
            Return _PocetUdalosti
        End Get
    End Property
    
    Public ReadOnly Property LastId() As Integer
        Get
            Return _LastId
        End Get
    End Property
    
    Public ReadOnly Property PocetOsob() As Integer
        Get
            Return _PocetOsob
        End Get
    End Property
    
    Public ReadOnly Property PocetUnikatnichDluzniku() As Integer
        Get
            Return _PocetUnikatnichDluzniku
        End Get
    End Property
    
    ''' <summary>
    ''' Reads the latest ire_aktualizace row, then three counts, all on one connection and one
    ''' reused command.
    ''' </summary>
    Public Sub Refresh()
        Dim sql As String = "SELECT datum_cas,last_id FROM ire_aktualizace"
        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open
            Using comm As OleDbCommand = New OleDbCommand(sql, conn)
                ' The reader is disposed before the command is reused, because other commands
                ' cannot run on the connection while a data reader is still open on it. With
                ' several rows, the last row's values are kept.
                Using myReader As OleDbDataReader = comm.ExecuteReader
                    Dim reader As OleDbDataReader = myReader
                    Do While reader.Read
                        _DatumPosledniAktualizace = ToDate(reader("datum_cas"))
                        _LastId = ToInt(reader("last_id"))
                    Loop
                End Using
                
                ' Raises the timeout for the three COUNT queries that follow. The earlier
                ' aktualizace read ran with the default timeout.
                comm.CommandTimeout = 50
                comm.CommandText = "SELECT COUNT(*) FROM ire_udalost"
                _PocetUdalosti = CType(comm.ExecuteScalar,Integer)
                comm.CommandText = "SELECT COUNT(*) FROM ire_osoba"
                _PocetOsob = CType(comm.ExecuteScalar,Integer)
                ' Counts distinct ic values among ire_osoba rows whose druhRoleVRizeni is
                ' 'DLUŽNÍK', so a person appearing in several rows is counted once.
                comm.CommandText = "SELECT COUNT(DISTINCT ic) FROM ire_osoba WHERE druhRoleVRizeni='DLUŽNÍK'"
                _PocetUnikatnichDluzniku = CType(comm.ExecuteScalar,Integer)
            End Using
            
            conn.Close
        End Using
        
    End Sub
End Class
