Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' vlastnosti metody a provozni kod ktery prechazi do vseobecne knihovny
''' </summary>
Friend Class DbTools

    Friend Shared Function ToNullableInteger(value As Object) As Integer?
        ' DBNull becomes Nothing; any other value goes through DbVal.ToInt.
        If value Is System.DBNull.Value Then Return Nothing
        Return DbVal.ToInt(value)
    End Function

End Class
