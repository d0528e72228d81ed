' Provides a BindingList of ire_stav_konkursu states that can be sorted by any property.
' ApplySortCore sorts the backing List in place with PropertyComparer and raises a Reset change,
' and the other overrides report the stored sort state. Two shared OleDb queries either return
' every state in id order or resolve a state code to its id.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient

Public Class StavKonkursuList
    Inherits BindingList(Of StavKonkursu)
    Private _Sorted As Boolean = False
    Private _SortDirection As ListSortDirection
    Private _SortProperty As PropertyDescriptor

    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, _
        ByVal direction As ListSortDirection)
        ' BindingList's parameterless constructor wraps a List(Of T), so this cast normally
        ' succeeds and the sort runs directly on the backing list.
        Dim items As List(Of StavKonkursu) = TryCast(Me.Items, List(Of StavKonkursu))
        If items IsNot Nothing Then
            _SortDirection = direction
            _SortProperty = prop
            Dim comparer As New PropertyComparer(Of StavKonkursu) _
                (prop, direction)
            items.Sort(comparer)

            _Sorted = True
        Else
            _Sorted = False
        End If
        ' Reset with index -1 tells bound controls that the whole list changed, because any
        ' position may have moved. It is raised even when no sort took place.
        Me.OnListChanged( _
            New ListChangedEventArgs(ListChangedType.Reset, -1))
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
    ''' This only clears the flag. Items keep their sorted order, and SortPropertyCore still returns
    ''' the last property.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        _Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() _
        As ListSortDirection
        Get
            Return _SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() _
        As PropertyDescriptor
        Get
            Return _SortProperty
        End Get
    End Property

    ''' <summary>
    ''' Vrací seznam všech možných konkursních stavů.
    ''' </summary>
    Public Shared Function DejSeznamStavuKonkursu() As StavKonkursuList
        Dim list As New StavKonkursuList()
        Dim iNewItem As StavKonkursu
        ' ORDER BY 1 sorts on the first selected column, id_stav_konkursu, so the list starts in
        ' id order until a sort is applied.
        Const CMD_TEXT As String = "SELECT id_stav_konkursu, stav_konkursu, popis_stavu FROM ire_stav_konkursu ORDER BY 1"

        Using spojeni As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            spojeni.Open()
            Using prikaz As New OleDbCommand(CMD_TEXT, spojeni)
                Using dr As OleDbDataReader = prikaz.ExecuteReader()
                    With dr
                        While .Read()
                            iNewItem = New StavKonkursu(SpolecneKlient.DbVal.ToInt(dr(0)), DbVal.ToStr(dr(1)), DbVal.ToStr(dr(2)))
                            list.Add(iNewItem)
                        End While
                    End With
                End Using
            End Using
            spojeni.Close()
        End Using
        Return list
    End Function

    Public Shared Function DejIdStavuDleStavu(stav As String) As Integer
        ' -1 is also the value of StavKonkursu.EStavIsir.NEZJIŠTĚNO, so a missing code and a row
        ' with that id return the same number.
        Dim id As Integer = -1
        Const CMD_TEXT As String = "SELECT id_stav_konkursu FROM ire_stav_konkursu WHERE stav_konkursu = ?"

        Using spojeni As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            spojeni.Open()
            Using prikaz As New OleDbCommand(CMD_TEXT, spojeni)
                prikaz.Parameters.Add(New OleDbParameter("stav_konkursu", OleDbType.VarChar)).Value = stav
                ' ExecuteScalar returns Nothing when no row matches, and the result then stays
                ' at the initial -1. A NULL id raises
                ' InvalidCastException.
                Dim vysledek As Object = prikaz.ExecuteScalar
                If vysledek IsNot Nothing Then
                    id = CInt(vysledek)
                End If
            End Using
            spojeni.Close()
        End Using

        Return id
    End Function

End Class
