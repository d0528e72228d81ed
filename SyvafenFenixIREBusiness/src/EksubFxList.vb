' Keeps EksubFx records in a sortable BindingList and loads them from the database over OLE DB,
' using ConnectionKeeper.ConnString. Sorting works by reordering the inner list in place and then
' telling bound controls to reload it. The full DejSeznamEksubFx overload builds its SQL text from
' the filter arguments and maps each result row, by column position, to the EksubFx constructor.
' GetDicEu supplies a SQL fragment whose syntax depends on the database type. DejIdAdresy and
' DejEksubyProIco each open their own connection and run a short parameterized query.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient

Public Class EksubFxList
    Inherits BindingList(Of EksubFx)

    ''' <summary>
    ''' Set by ApplySortCore only when the inner list could be sorted, cleared by RemoveSortCore,
    ''' and reported to binders through IsSortedCore.
    ''' </summary>
    Private _Sorted As Boolean = False
    Private _SortDirection As ListSortDirection
    Private _SortProperty As PropertyDescriptor

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor,
        ByVal direction As ListSortDirection)

        ' Items is the collection the BindingList wraps. For a list made with New EksubFxList it
        ' is a List(Of EksubFx), so it can be sorted in place. Any other kind of collection gives
        ' Nothing, and then no sort happens.
        Dim items As List(Of EksubFx) = TryCast(Me.Items, List(Of EksubFx))

        If items IsNot Nothing Then

            _SortDirection = direction
            _SortProperty = prop

            ' PropertyComparer compares items by the chosen property in the chosen direction.
            ' List.Sort is not a stable sort, so items with equal keys may change their relative
            ' order.
            Dim pc As New PropertyComparer(Of EksubFx)(prop, direction)
            items.Sort(pc)

            _Sorted = True
        Else
            _Sorted = False
        End If

        ' A Reset with index -1 makes bound controls reload the whole list. It is raised even when
        ' nothing was sorted.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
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
    ''' Only clears the flag. The items keep their current sorted order, and the last sort property
    ''' and direction are still returned by the properties below.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        _Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return _SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return _SortProperty
        End Get
    End Property

    ''' <summary>
    ''' Returns every record that passes the fixed typ_cinnosti condition. Each filter is set to its
    ''' "all" value, ISIR matching is off, and there is no subscriber exclusion.
    ''' </summary>
    Public Shared Function DejSeznamEksubFx() As EksubFxList
        Return DejSeznamEksubFx(EksubFx.EFiltrTypOsoby._Všechny, EksubFx.EFiltrStav._Všechny, EksubFx.EFiltrPlatceDPH._Všichni,
                                StavKonkursu.EStavIsirFiltr._Všichni_, False, 0)
    End Function

    Public Shared Function DejSeznamEksubFx(vTyp As EksubFx.EFiltrTypOsoby, vStav As EksubFx.EFiltrStav, vPlatce As EksubFx.EFiltrPlatceDPH,
                                            vStavKonkursu As StavKonkursu.EStavIsirFiltr, vJakykolivZaznamIsir As Boolean, jenNeprirazenePredplatiteliId As Integer) As EksubFxList
        Dim seznam As New EksubFxList

        Dim s As String
        ' Column order matters. The loop below reads reader(0) to reader(24) by position, so
        ' adding or moving a column here shifts every argument passed to the EksubFx constructor.
        s = "SELECT DISTINCT e.ek_sub, cislo_subjektu_ext, evid_cis, naz_org, naz_org2r, ico, " + GetDicEu() + " AS dic, typ_os, pldph"
        s += ", telefon, fax, internet_strana, internet_adresa, e.stav, poznamka, z.nazev"
        s += ", insolvencni_rejstrik_stav, insolvencni_rejstrik_datum, id_ds"
        s += ", fo.prijmeni, fo.jmeno, fo.titul_pred, fo.titul_za, fo.dat_nar, sk.stav_konkursu"
        s += " FROM kdf_ekosub e "
        s += " LEFT JOIN kdf_ekosub_pfo fo ON (e.ek_sub = fo.ek_sub)"
        s += " LEFT JOIN ban_zeme z ON (e.id_zeme = z.id_zeme)"
        s += " LEFT JOIN ire_stav_konkursu sk ON (e.insolvencni_rejstrik_stav = sk.id_stav_konkursu)"
        ' Rows with typ_cinnosti = 2 are always excluded. The later filters are each appended as
        ' AND only when they are not set to "all".
        s += " WHERE e.typ_cinnosti <>2 "
        ' IIf returns Object, which is why ToString is called. Fyzické maps to 'F' and any other
        ' type maps to 'P'.
        If vTyp <> EksubFx.EFiltrTypOsoby._Všechny Then s += " AND typ_os='" + IIf(vTyp = EksubFx.EFiltrTypOsoby.Fyzické, "F", "P").ToString + "' "
        ' Compares the enum's numeric value directly with e.stav, so the EFiltrStav values must
        ' match the stored codes.
        If vStav <> EksubFx.EFiltrStav._Všechny Then s += " AND e.stav = " + CInt(vStav).ToString
        If vPlatce <> EksubFx.EFiltrPlatceDPH._Všichni Then s += " AND pldph='" + IIf(vPlatce = EksubFx.EFiltrPlatceDPH.Plátce, "A", "N").ToString + "'"

        ' When vJakykolivZaznamIsir is True, vStavKonkursu is ignored and any positive
        ' insolvencni_rejstrik_stav matches.
        If vJakykolivZaznamIsir Then
            s += " AND insolvencni_rejstrik_stav > " + 0.ToString
        ElseIf vStavKonkursu <> StavKonkursu.EStavIsirFiltr._Všichni_ Then
            ' NEZJIŠTĚNO also matches rows whose state is NULL. The & operator appends the enum's
            ' numeric value to the SQL text.
            If vStavKonkursu = StavKonkursu.EStavIsirFiltr.NEZJIŠTĚNO Then
                s += " AND (insolvencni_rejstrik_stav=" & vStavKonkursu & " OR insolvencni_rejstrik_stav IS NULL)"
            Else
                s += " AND insolvencni_rejstrik_stav=" & vStavKonkursu
            End If

        End If
        ' A value of zero or less turns this off. Otherwise it drops subjects whose ICO, cast to
        ' varchar, already appears for this subscriber as either ico_subjektu or rc_subjektu of a
        ' watched subject with typ_ext_sub = 1.
        If jenNeprirazenePredplatiteliId > 0 Then
            s += " AND CAST(e.ico as varchar) NOT IN ("
            s += " SELECT ico_subjektu FROM ire_sledovany_subjekt ss JOIN ire_subjekty_predplatitele sp ON (ss.id_sledovany_subjekt=sp.id_sledovany_subjekt)"
            s += " WHERE typ_ext_sub = " & 1
            s += " AND sp.id_predplatitel=" + jenNeprirazenePredplatiteliId.ToString + ")"

            s += " AND CAST(e.ico as varchar) NOT IN ("
            s += " SELECT rc_subjektu FROM ire_sledovany_subjekt ss JOIN ire_subjekty_predplatitele sp ON (ss.id_sledovany_subjekt=sp.id_sledovany_subjekt)"
            s += " WHERE typ_ext_sub = " & 1
            s += " AND sp.id_predplatitel=" + jenNeprirazenePredplatiteliId.ToString + ")"

        End If

        ' Rows arrive ordered by naz_org, and the list keeps that order until ApplySortCore sorts
        ' it.
        s += " ORDER BY naz_org"

        Using dbConnection As New OleDbConnection(ConnectionKeeper.ConnString)
            dbConnection.Open()
            Using dbCommand As New OleDbCommand(s, dbConnection)

                Using reader As OleDbDataReader = dbCommand.ExecuteReader()
                    While reader.Read()
                        ' An 'A' in column 8 becomes True, and a value of 2 in column 13 becomes
                        ' True. The sixth argument is always an empty string. Column 15 is passed
                        ' twice, filling two constructor arguments.
                        seznam.Add(New EksubFx(DbVal.ToInt(reader(0)), DbVal.ToInt(reader(1)), DbVal.ToInt(reader(2)),
                            DbVal.ToStr(reader(3)), DbVal.ToStr(reader(4)), "", DbVal.ToStr(reader(5)), DbVal.ToStr(reader(6)),
                            DbVal.ToStr(reader(7)), CBool(IIf(reader(8).ToString() = "A", True, False)), DbVal.ToStr(reader(9)),
                            DbVal.ToStr(reader(10)), DbVal.ToStr(reader(11)), DbVal.ToStr(reader(12)), CBool(IIf(CInt(reader(13)) = 2, True, False)), DbVal.ToStr(reader(14)),
                            DbVal.ToStr(reader(15)), DbVal.ToStr(reader(15)), DbVal.ToInt(reader(16)), DbVal.ToDate(reader(17)), DbVal.ToStr(reader(18)), DbVal.ToStr(reader(19)),
                            DbVal.ToStr(reader(20)), DbVal.ToStr(reader(21)), DbVal.ToStr(reader(22)), DbVal.ToDate(reader(23)),
                            DbVal.ToStr(reader(24))))
                    End While
                End Using
            End Using
            dbConnection.Close()
        End Using

        Return seznam
    End Function

    ''' <summary>
    ''' Returns a SQL expression that joins dic_eu and dic_ico. On Oracle it uses CONCAT over
    ''' TO_CHAR; otherwise it uses the + operator.
    ''' </summary>
    Friend Shared Function GetDicEu() As String
        Dim s As String = ""
        If ConnectionKeeper.JeOracle Then
            s = "CONCAT(TO_CHAR(e.dic_eu),TO_CHAR(dic_ico))"
        Else
            s = "e.dic_eu+dic_ico"
        End If
        Return s
    End Function

    ''' <summary>
    ''' Returns adresa from the first link row ordered by adr_typ, so the lowest adr_typ wins.
    ''' Returns 0 when the subject has no rows.
    ''' </summary>
    Friend Shared Function DejIdAdresy(idEksub As Integer) As Integer
        Dim idAdr As Integer = 0
        Dim s As String
        s = "SELECT TOP 1 adresa FROM kdf_adresa_vazba WHERE ek_sub=? ORDER BY adr_typ"

        Using dbConnection As New OleDbConnection(ConnectionKeeper.ConnString)
            dbConnection.Open()
            Using dbCommand As New OleDbCommand(s, dbConnection)
                ' OLE DB binds parameters by the position of each ? in the SQL, not by name.
                dbCommand.Parameters.Add(New OleDbParameter("ek_sub", OleDbType.Integer)).Value = idEksub
                Using reader As OleDbDataReader = dbCommand.ExecuteReader()
                    While reader.Read()
                        idAdr = DbVal.ToInt(reader(0))
                    End While
                End Using
            End Using
            dbConnection.Close()
        End Using
        Return idAdr
    End Function

    ''' <summary>
    ''' Builds one EksubFx(id, False) for each ek_sub with the given ico. The result is an empty
    ''' list when nothing matches.
    ''' </summary>
    Public Shared Function DejEksubyProIco(ico As Decimal) As List(Of EksubFx)

        Dim eksuby As New List(Of EksubFx)

        Dim s As String = "SELECT ek_sub FROM kdf_ekosub WHERE ico = ?"

        Using dbConnection As New OleDbConnection(ConnectionKeeper.ConnString)
            dbConnection.Open()
            Using dbCommand As New OleDbCommand(s, dbConnection)
                dbCommand.Parameters.Add(New OleDbParameter("ico", OleDbType.Decimal)).Value = ico
                Using reader As OleDbDataReader = dbCommand.ExecuteReader()
                    While reader.Read()
                        eksuby.Add(New EksubFx(DbVal.ToInt(reader(0)), False))
                    End While
                End Using
            End Using
            dbConnection.Close()
        End Using
        Return eksuby
    End Function


End Class
