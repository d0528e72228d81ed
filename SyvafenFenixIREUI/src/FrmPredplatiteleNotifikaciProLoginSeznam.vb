' Narrows the subscriber list form to one user login, which is shown beside the list and in the
' window title and passed to both the list query and every detail form opened.
Imports Syvafen.Fenix.IRE.Business

Public Class FrmPredplatiteleNotifikaciProLoginSeznam
    Inherits FrmPredplatiteleNotifikaciSeznam

    Private ReadOnly _loginUzivatele As String

    Public Sub New(ByVal loginUzivatele As String)
        InitializeComponent()

        Me._loginUzivatele = loginUzivatele

        lblSeznamUpresneni.Text = _loginUzivatele
        lblSeznamUpresneni.Visible = True

        ' Appends the login to the title that InitializeComponent set.
        Me.Text = Me.Text & lblSeznamUpresneni.Text

    End Sub

    Protected Overrides Function GetSeznamPredplatitelu(ByVal stavPredplatitele As PredplatitelNotifikaci.EStavPredplatitele) As PredplatitelNotifikaciSeznam

        Return PredplatitelNotifikaciSeznam.DejSeznam(stavPredplatitele, Me._loginUzivatele)

    End Function

    Protected Overrides Function CreateNewFrmPredplatiteleNotifikaciDetail() As FrmPredplatiteleNotifikaciDetail
        ' Id 0 is passed here, not a stored subscriber id.
        Return New FrmPredplatiteleNotifikaciDetail(0, Me._loginUzivatele)
    End Function

    Protected Overrides Function OpenExistingFrmPredplatiteleNotifikaciDetail(predplatitelId As Integer) As FrmPredplatiteleNotifikaciDetail
        Return New FrmPredplatiteleNotifikaciDetail(predplatitelId, Me._loginUzivatele)
    End Function

End Class
