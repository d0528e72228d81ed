Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Syvafen.Fenix.IRE.Business.WsIsir
Imports Syvafen.Fenix.SpolecneKlient.Methods

''' <summary>
''' This class an example of a generic, BindingList&lt;T&gt;-derived class implementing sorting.
''' </summary>
Friend Class osobaComplexTypeList
    Inherits BindingList(Of osobaComplexType)
    ''' <summary>
    ''' Sort state reported to bound controls through the Core overrides.
    ''' </summary>
    Private _Sorted As Boolean = False
    Private _SortDirection As System.ComponentModel.ListSortDirection
    Private _SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Sorts the list. Override default do-no-op implementation.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        ' ActualValues.sort(...) only applies to List<T>
        ' so IF the object is a List<T> THEN it CAN be sorted:
        Dim List As List(Of osobaComplexType) = TryCast(Me.Items, List(Of osobaComplexType))

        ' Items are sorted in place only when backed by List(Of T); otherwise nothing moves
        ' and IsSortedCore reports False.
        If List IsNot Nothing Then
            _SortDirection = direction
            _SortProperty = prop

            Dim Comparer As PropertyComparer(Of osobaComplexType) = New PropertyComparer(Of osobaComplexType)(prop, direction)

            ' List.Sort is not stable, so items with equal keys may change their relative
            ' order between sorts.
            List.Sort(Comparer)
            _Sorted = True
        Else
            _Sorted = False
        End If

        ' Let bound controls know they should refresh their views
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub


    ''' <summary>
    ''' Bound controls check this before offering sorting.
    ''' </summary>
    Protected Overloads Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    ' Try to remember the sort order. Override default.
    ' Something tells me it does not quite work right. However, I can't 
    ' tell exactly when to remove the sort order.
    Protected Overloads Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return _Sorted
        End Get
    End Property

    ' Try to remember the sort order. Override default do-no-op.
    ' Turns out it's REALLY hard to tell when the sort order is *cleared* 
    ' most of the time - e.g. when reset IS called - the REASON the reset IS called
    ' could BE because of a sort. Hence, we have NO way of knowing whether to kill
    ' the sort or not. As long as we kill the sort BEFORE any external re-sorting,
    ' we should be able to RE-sort whenever re-sorted, even IF the new sort IS "the same"
    ' as the last sort.
    Protected Overloads Overrides Sub RemoveSortCore()
        ' Clears only the flag; items keep their current order and SortPropertyCore and
        ' SortDirectionCore still return the last sort.
        _Sorted = False
    End Sub

    Protected Overloads Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return _SortDirection
        End Get
    End Property

    Protected Overloads Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return _SortProperty
        End Get
    End Property

    ''' <summary>
    ''' Returns a new, empty list.
    ''' </summary>
    Friend Shared Function DejSeznamOsob() As osobaComplexTypeList
        Dim seznamOsob As New osobaComplexTypeList

        Return seznamOsob
    End Function
End Class
