' Orders two objects by the value of one named property, read by reflection, for use with
' List.Sort. osobaComplexTypeList builds one comparer per sort request with the chosen property
' and direction.
#Region "Imports"

Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports Syvafen.Fenix.SpolecneKlient.Methods

#End Region

Friend Class PropertyComparer(Of T)
    Implements IComparer(Of T)
    Private _Direction As New ListSortDirection
    Private _Descriptor As PropertyDescriptor

    Public Sub New(ByVal Descriptor As PropertyDescriptor, ByVal Direction As ListSortDirection)

        _Descriptor = Descriptor
        _Direction = Direction
    End Sub

#Region " IComparer<T> Members "

    Public Function Compare(ByVal left As T, ByVal right As T) As Integer Implements IComparer(Of T).Compare

        ' The property is looked up by name on each object's runtime type. If the value whose
        ' CompareTo is called is Nothing, the comparison throws.
        Dim x_Value As IComparable = left.GetType().GetProperty(_Descriptor.Name).GetValue(left, Nothing)
        Dim y_Value As IComparable = right.GetType().GetProperty(_Descriptor.Name).GetValue(right, Nothing)

        ' Ascending compares the values themselves; descending compares them with the
        ' arguments swapped.
        If _Direction = ListSortDirection.Ascending Then
            Return x_Value.CompareTo(y_Value)
        Else
            Return y_Value.CompareTo(x_Value)
        End If
    End Function

#End Region
End Class
