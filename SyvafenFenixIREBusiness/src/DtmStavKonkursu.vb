Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SpolecneKlient.ConnectionKeeper

''' <summary>
''' Looks up a StavKonkursu by id, first in the shared StavKonkursuCache and, on a miss, in the
''' ire_stav_konkursu table. The object loaded from the database is handed to the cache, so later
''' lookups of the same id need no database access.
''' </summary>
Public Class DtmStavKonkursu

#Region "Nacteni dat"

    Public Shared Function NactiStavKonkursuDleId(stavId As Int32) As StavKonkursu

        Dim stav As StavKonkursu = StavKonkursuCache.Instance.GetStavKonkursu(stavId)

        ' On a cache miss the database is read, and whatever comes back is passed to the cache.
        ' When no row matches, that value is Nothing.
        If IsNothing(stav) Then
            stav = DbNactiStavKonkursuDleId(stavId)
            StavKonkursuCache.Instance.AddStavKonkursu(stav)
        End If


        Return stav

    End Function

    Private Shared Function DbNactiStavKonkursuDleId(stavId As Int32) As StavKonkursu
        Dim stav As StavKonkursu = Nothing
        Dim sql As String = "SELECT stav_konkursu, popis_stavu " &
                             "FROM ire_stav_konkursu WHERE id_stav_konkursu = ?"

        Using db As New OleDbConnection(ConnString)
            db.Open()
            Using cmd As New OleDbCommand(sql, db)
                ' OleDb binds the positional ? markers by the order in which parameters are added,
                ' not by their names.
                cmd.Parameters.Add("id_stav_konkursu", OleDbType.Integer).Value = stavId

                Using reader = cmd.ExecuteReader()
                    With reader
                        ' If several rows share the id, each one replaces stav, so the last row
                        ' read is returned. With no rows, stav stays Nothing.
                        Do While .Read
                            stav = New StavKonkursu(stavId, DbVal.ToStr(.Item(0)), DbVal.ToStr(.Item(1)))
                        Loop
                    End With
                End Using

            End Using
            db.Close()
        End Using

        Return stav
    End Function


#End Region

End Class
