' Holds debtors for data binding and adds sorting by any bound property through PropertyComparer.
' DejSeznamDluzniku builds one SELECT over poh_dluznik and poh_dluznik_ire from the given filters,
' reads each row into a Dluznik through its value constructor and returns the list ordered by
' surname and first name.
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient

Imports System.ComponentModel

Public Class DluznikList
    Inherits BindingList(Of Dluznik)

    Private _Sorted As Boolean = False
    Private _SortDirection As ListSortDirection
    Private _SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Sorts the underlying list in place and remembers the property and direction for
    ''' SortPropertyCore and SortDirectionCore. It then raises a Reset notification so bound
    ''' controls reload every row, including when Items is not a List and nothing was sorted.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim itemsList As List(Of Dluznik) = TryCast(Me.Items, List(Of Dluznik))
        If itemsList IsNot Nothing Then
            _SortDirection = direction
            _SortProperty = prop
            Dim pc As PropertyComparer(Of Dluznik) = New PropertyComparer(Of Dluznik)(prop, direction)
            itemsList.Sort(pc)
            _Sorted = True
        Else
            _Sorted = False
        End If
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
    ''' Only clears the flag; the items stay in their last sorted order.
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
    ''' Passes 0 as the subscriber id, which leaves out the exclusion of already assigned subjects.
    ''' </summary>
    Public Shared Function DejSeznamDluzniku(ByVal typ As Dluznik.ETypDluznika, ByVal stav As Dluznik.EFiltrStav, ByVal stavKonkursu As StavKonkursu.EStavIsirFiltr, ByVal jakykolivZaznamIsir As Boolean) As DluznikList
        Return DejSeznamDluzniku(typ, stav, stavKonkursu, jakykolivZaznamIsir, 0)
    End Function

    Public Shared Function DejSeznamDluzniku(ByVal vTyp As Dluznik.ETypDluznika, ByVal vStav As Dluznik.EFiltrStav, ByVal vStavKonkursu As StavKonkursu.EStavIsirFiltr, ByVal vJakykolivZaznamIsir As Boolean, ByVal jenNeprirazenePredplatiteliId As Integer) As DluznikList
        Dim seznam As New DluznikList
        Dim sqlComm As String = "SELECT dluznik, cis_dluz, jmeno, prijmeni, titul_pred, titul_za, narozeni, akt_dluznik, typ_dluz, "
        sqlComm += "insolvencni_rejstrik_stav, insolvencni_rejstrik_datum FROM poh_dluznik d "
        ' WHERE 1=1 lets every optional filter below be appended with a leading AND.
        sqlComm += " LEFT JOIN poh_dluznik_ire i ON (d.dluznik=i.id_dluznik) WHERE 1=1"

        If vTyp <> Dluznik.ETypDluznika._Všechny Then
            ' Fyzická maps to 1 and any other type to 0, matching the typ_dluz column.
            sqlComm &= " AND typ_dluz=" & IIf(vTyp = Dluznik.ETypDluznika.Fyzická, 1, 0).ToString
        End If
        If vStav <> Dluznik.EFiltrStav._Všechny Then
            sqlComm &= " AND akt_dluznik = " & CInt(vStav).ToString
        End If
        ' This filter takes precedence over vStavKonkursu. The "> 0" test also drops debtors with
        ' no register row, because a NULL state fails the comparison.
        If vJakykolivZaznamIsir Then
            'Pouze s jakýmkoliv záznamem (!= Není zjištěno, Nemá svědečný záznam a NULL)
            sqlComm &= " AND insolvencni_rejstrik_stav > " & (0).ToString
        ElseIf vStavKonkursu <> StavKonkursu.EStavIsirFiltr._Všichni_ Then
            ' NEZJIŠTĚNO also takes in debtors without a register row, whose joined state is NULL.
            If vStavKonkursu = StavKonkursu.EStavIsirFiltr.NEZJIŠTĚNO Then
                sqlComm &= " AND (insolvencni_rejstrik_stav=" & CInt(vStavKonkursu) & " OR insolvencni_rejstrik_stav IS NULL)"
            Else
                sqlComm &= " AND insolvencni_rejstrik_stav=" & CInt(vStavKonkursu)
            End If
        End If

        ' Leaves out debtors whose number already appears as the ICO or as the birth number of a
        ' type 2 watched subject assigned to this subscriber.
        If jenNeprirazenePredplatiteliId > 0 Then
            'POZOR POZOR POZOR POZOR to Typ subjektu u sledovaneho subjektu je 0,1 ne 1,2 jako u subjektu
            sqlComm &= " AND d.cis_dluz NOT IN ("
            sqlComm &= " SELECT ico_subjektu FROM ire_sledovany_subjekt ss JOIN ire_subjekty_predplatitele sp ON (ss.id_sledovany_subjekt=sp.id_sledovany_subjekt)"
            sqlComm &= " WHERE typ_ext_sub = " & 2
            sqlComm &= " AND sp.id_predplatitel=" & jenNeprirazenePredplatiteliId.ToString & ")"

            sqlComm &= " AND d.cis_dluz NOT IN ("
            sqlComm &= " SELECT rc_subjektu FROM ire_sledovany_subjekt ss JOIN ire_subjekty_predplatitele sp ON (ss.id_sledovany_subjekt=sp.id_sledovany_subjekt)"
            sqlComm &= " WHERE typ_ext_sub = " & 2
            sqlComm &= " AND sp.id_predplatitel=" & jenNeprirazenePredplatiteliId.ToString & ")"
        End If

        sqlComm &= " ORDER BY prijmeni, jmeno"

        Using conn As OleDbConnection = New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open()
            Using dbComm As OleDbCommand = New OleDbCommand(sqlComm, conn)
                Using dbReader As OleDbDataReader = dbComm.ExecuteReader
                    With dbReader
                        While .Read
                            ' The reader columns follow the SELECT order. A missing register state
                            ' becomes the __ member, and addresses are not read here but loaded
                            ' later through Dluznik.Adresy.
                            seznam.Add(New Dluznik(DbVal.ToInt(.Item(0)), DbVal.ToStr(.Item(1)), DbVal.ToStr(.Item(2)), DbVal.ToStr(.Item(3)), DbVal.ToStr(.Item(4)), DbVal.ToStr(.Item(5)), DbVal.ToNullDate(.Item(6)),
                                                   IIf(DbVal.ToShort(.Item(7)) > 0, True, False), CType(DbVal.ToShort(.Item(8)), Dluznik.ETypDluznika), IIf(.Item(9) Is System.DBNull.Value, StavKonkursu.EStavIsir.__, DbVal.ToShort(.Item(9))), DbVal.ToNullDate(.Item(10))))

                        End While
                    End With
                End Using
            End Using
            conn.Close()
        End Using
        Return seznam
    End Function

End Class
