''' <summary>
''' Abstract base for subjects checked in ISIR. It holds a nullable verification date, shown as
''' "d.M.yyyy H:mm" or Nothing when unset. Subclasses must implement the ISIR check and return the
''' last verification date.
''' </summary>
Public MustInherit Class BaseSubject

    Private _datumOvereni As Nullable(Of Date)

    Public Overridable Property DatumOvereni() As Nullable(Of Date)
        Get
            Return _datumOvereni
        End Get
        Set(ByVal value As Nullable(Of Date))
            _datumOvereni = value
        End Set
    End Property

    Public ReadOnly Property DatumOvereniStr() As String
        Get
            If DatumOvereni.HasValue Then Return DatumOvereni.Value.ToString("d.M.yyyy H:mm")
            Return Nothing
        End Get
    End Property

    Public MustOverride Function OveritVIsir() As StavKonkursu.EStavIsir


    Public MustOverride Function DejPosledniDatumOvereni() As Date


End Class
