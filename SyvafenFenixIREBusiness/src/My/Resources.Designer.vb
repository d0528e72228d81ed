' The lost My.Resources of 042: the table scripts of DatabaseChecker and the e-mail templates
' of EmailBodyBuilder, read from Resources.resx (embedded as Syvafen.Fenix.IRE.Business.Resources).
Namespace My.Resources

    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Syvafen.Fenix.IRE.Business.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ire_udalost() As String
            Get
                Return ResourceManager.GetString("ire_udalost")
            End Get
        End Property

        Friend ReadOnly Property ire_vec() As String
            Get
                Return ResourceManager.GetString("ire_vec")
            End Get
        End Property

        Friend ReadOnly Property ire_poznamkaXSD() As String
            Get
                Return ResourceManager.GetString("ire_poznamkaXSD")
            End Get
        End Property

        Friend ReadOnly Property ire_osoba() As String
            Get
                Return ResourceManager.GetString("ire_osoba")
            End Get
        End Property

        Friend ReadOnly Property ire_cis_udalost() As String
            Get
                Return ResourceManager.GetString("ire_cis_udalost")
            End Get
        End Property

        Friend ReadOnly Property ire_adresa() As String
            Get
                Return ResourceManager.GetString("ire_adresa")
            End Get
        End Property

        Friend ReadOnly Property IRE_Email_Html_sablona_Jen_zmeny() As String
            Get
                Return ResourceManager.GetString("IRE_Email_Html_sablona_Jen_zmeny")
            End Get
        End Property

        Friend ReadOnly Property IRE_Email_Html_sablona_Vsechny() As String
            Get
                Return ResourceManager.GetString("IRE_Email_Html_sablona_Vsechny")
            End Get
        End Property
    End Module
End Namespace
