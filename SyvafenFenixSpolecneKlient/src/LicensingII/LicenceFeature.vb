Imports System.Collections.ObjectModel

Namespace LicensingII

    ''' <summary>
    ''' Licencovatelná funkce (aplikace) nebo podfunkce: kód a pozice.
    ''' </summary>
    Public Class LicenceFeature
        ''' <summary>
        ''' Code is "" rather than Nothing when unset, and Nacti trims it, so lookups by code
        ''' compare against trimmed values.
        ''' </summary>
        Public Property Code As String = ""
        Public Property Position As Integer
        Public Property Name As String = ""
        ''' <summary>
        ''' Nacti leaves this False for every row it reads; LicencedCount and GetNowEnabledItems
        ''' depend on it being set afterwards.
        ''' </summary>
        Public Property IsLicensed As Boolean = False
    End Class

    ''' <summary>
    ''' Seznam funkcí: Features = aplikace (tabulka aplikace), SubFeatures = funkce (tabulka aplfun),
    ''' AllLicensed = obojí; čte se přes ConnectionKeeper. Licencované jsou jen položky potvrzené
    ''' platným licenčním záznamem.
    ''' </summary>
    Public Class LicenceFeatureList
        Inherits Collection(Of LicenceFeature)

        Public Enum TypeOfContent
            Features = 0
            SubFeatures = 1
            AllLicensed = 2
        End Enum

        ''' <summary>
        ''' Gives an empty list without touching the database; GetNowEnabledItems builds its result
        ''' on it.
        ''' </summary>
        Friend Sub New()
        End Sub

        Public Sub New(ByVal obsah As TypeOfContent)
            ' Without a configured ConnectionKeeper the list stays empty instead of failing.
            If Not ConnectionKeeper.JeNastaven Then Return
            ' For AllLicensed both queries run: applications first, then functions, each ordered
            ' by its id. Position values can repeat across the two groups, and GetItemByPosition
            ' then returns the application.
            If obsah <> TypeOfContent.SubFeatures Then Nacti("SELECT prefix_apl, id_apl, nazev_apl FROM aplikace ORDER BY id_apl")
            ' The code column is read twice, so for functions Name is the untrimmed code.
            If obsah <> TypeOfContent.Features Then Nacti("SELECT kod_fun, id_fun, kod_fun FROM aplfun ORDER BY id_fun")
        End Sub

        Private Sub Nacti(ByVal sql As String)
            Using cn As New OleDbConnection(ConnectionKeeper.ConnString)
                cn.Open()
                Using cmd As New OleDbCommand(sql, cn)
                    Using rdr As OleDbDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            ' Columns are read by position: 0 is the code, 1 the position and 2
                            ' the name.
                            Add(New LicenceFeature With {.Code = DbVal.ToStr(rdr(0)).Trim(), .Position = DbVal.ToInt(rdr(1)), .Name = DbVal.ToStr(rdr(2))})
                        End While
                    End Using
                End Using
            End Using
        End Sub

        Public ReadOnly Property LicencedCount As Integer
            Get
                Return Items.Where(Function(f) f.IsLicensed).Count()
            End Get
        End Property

        ''' <summary>
        ''' Index první položky, jejíž vlastnost má danou hodnotu; -1 když žádná.
        ''' </summary>
        Public Function Find(ByVal propertyName As String, ByVal key As Object) As Integer
            ' An unknown property name gives Nothing here and -1 as the result.
            Dim p = GetType(LicenceFeature).GetProperty(propertyName)
            If p Is Nothing Then Return -1
            For i As Integer = 0 To Count - 1
                ' The key must have the property's exact type: Find("Position", 3L) finds nothing,
                ' because a boxed Long 3 does not equal an Integer 3.
                If Object.Equals(p.GetValue(Me(i), Nothing), key) Then Return i
            Next
            Return -1
        End Function

        Public Function GetItemByCode(ByVal code As String) As LicenceFeature
            Return Items.FirstOrDefault(Function(f) f.Code = code)
        End Function

        Public Function GetItemByPosition(ByVal position As Integer) As LicenceFeature
            Return Items.FirstOrDefault(Function(f) f.Position = position)
        End Function

        Public Function GetNowEnabledItems() As LicenceFeatureList
            Dim vysledek As New LicenceFeatureList()
            ' The new list holds the same objects, so changing an item shows in both lists.
            For Each f In Items.Where(Function(x) x.IsLicensed)
                vysledek.Add(f)
            Next
            Return vysledek
        End Function
    End Class

End Namespace
