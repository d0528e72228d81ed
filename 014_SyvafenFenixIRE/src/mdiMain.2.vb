Partial Public Class mdiMain
    Inherits Syvafen.Fenix.SpolecneKlient.mdiPredek

End Class
