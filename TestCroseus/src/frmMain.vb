' A Windows Forms test window drives a shared Connector object through buttons. Most actions first
' read the owner IČO from txtIcoMajitele, connect the connector, give it the IČO with SetParams
' and then call a connector method. Document buttons pass a document id from a text box or the eid
' from txtEid. The owner list box is filled from a database table and writes the chosen IČO back
' into the same text box, which later actions read.
#Region "Imports"

Imports Syvafen.Fenix.Croseus
Imports Syvafen.Fenix.SpolecneKlient

#End Region 'Imports

Public Class frmMain

#Region "Members"

    ''' <summary>
    ''' Created once with the form and reused, so the show and hide buttons act on the same progress
    ''' window instance.
    ''' </summary>
    Dim _frmPrubeh As New frmPrubeh
    ''' <summary>
    ''' Shared by every button handler; btnInitialize_Click replaces it with a new instance, so
    ''' settings made on the old instance are lost.
    ''' </summary>
    Dim _cros As New Connector

#End Region 'Members

    Public Sub New()

        ' Volání je vyžadováno návrháři formulářů.
        InitializeComponent()

        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub


    Private Sub btnEcho_Click(sender As Object, e As EventArgs) Handles btnEcho.Click
        MsgBox(_cros.Echo("Hallo, Croseus"), MsgBoxStyle.Information, "")

    End Sub

    Private Sub btnInitialize_Click(sender As Object, e As EventArgs) Handles btnInitialize.Click
        ' With showMessage False, an empty or invalid IČO gives 0 with no message, so
        ' initialization goes ahead and the label reports IČO 0.
        Dim icoMajitele As Double = getIcoMajiteleZTxt("ZobrazNastaveni", False)
        ' The old connector is dropped before SetParams and Initialize, so initialization always
        ' starts from a new object.
        _cros = Nothing
        _cros = New Connector()
        _cros.SetParams(icoMajitele)
        If _cros.Initialize(txtGconnect.Text, txtAppName.Text, txtUserName.Text) Then
            lblInitialize.Text = "Knihovna je inicializovaná pro IČO majitele " & icoMajitele.ToString
            lblInitialize.ForeColor = Color.Green
        Else
            lblInitialize.Text = "Knihovna není inicializovaná, IČO majitele " & icoMajitele.ToString
            lblInitialize.ForeColor = Color.Red
        End If
    End Sub

    Private Sub btnZobrazNastaveni_Click(sender As Object, e As EventArgs) Handles btnZobrazNastaveni.Click
        Dim code As Boolean
        Dim icoMajitele As Double = getIcoMajiteleZTxt("ZobrazNastaveni", True)
        ' Zero means the IČO was missing or not a number; getIcoMajiteleZTxt has already shown the
        ' error, so nothing more happens.
        If icoMajitele <> 0 Then
            If Me._cros.PripojitFenix(txtGconnect.Text, txtAppName.Text, txtUserName.Text) Then
                'naplníme do objektu parametr IčO majitele
                _cros.SetParams(icoMajitele)

                ' code starts as False and is tested after the call; if it is still False, the
                ' owner list is reloaded from the database.
                Me._cros.ZobrazNastaveni(code)
                If Not code Then
                    naplListIcoMajitele()
                End If
            Else
                MsgBox("Nezdařila se inicializace", MsgBoxStyle.Exclamation, "Pozor")
            End If
        End If
    End Sub


    Private Sub btnZobrazNastaveniJad_Click(sender As Object, e As EventArgs) Handles btnZobrazNastaveniJad.Click
        Dim code As Boolean
        Dim icoMajitele As Double = getIcoMajiteleZTxt("ZobrazNastaveni", True)
        If icoMajitele <> 0 Then

            Dim connection As OleDbConnection
            connection = New OleDbConnection("Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=sql-server.example\SQL2014dev;Initial Catalog=Fenix821;User ID=fenix;Password=<password>")

            ' Same flow as btnZobrazNastaveni_Click, except the connector is attached through an
            ' OleDbConnection built here instead of the gconnect text.
            If Me._cros.PripojitOledb(connection, txtAppName.Text, txtUserName.Text) Then
                'naplníme do objektu parametr IčO majitele
                _cros.SetParams(icoMajitele)

                Me._cros.ZobrazNastaveni(code)
                If Not code Then
                    naplListIcoMajitele()
                End If
            Else
                MsgBox("Nezdařila se inicializace", MsgBoxStyle.Exclamation, "Pozor")
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty or non-numeric text box shows a message and returns False, so the action stops.
    ''' </summary>
    Private Function CisloDokladu(txt As TextBox, ByRef idDokladu As Integer) As Boolean
        Try
            ' CInt also rejects values outside the Integer range with OverflowException, and
            ' rounds a decimal, so "12.6" becomes 13.
            idDokladu = CInt(txt.Text)
            Return True
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox("Zadejte platné číslo dokladu", MsgBoxStyle.Exclamation, "Pozor")
            Return False
        End Try
    End Function

    Private Sub btnZalozitPRK_PO_VZ_Click(sender As Object, e As EventArgs) Handles btnZalozitPRK_PO_VZ.Click
        Dim idDokladu As Integer
        If Not CisloDokladu(txtPRK_PO_VZ, idDokladu) Then Exit Sub
        ' Only the document id and the two True flags are given; the other arguments are Nothing.
        Me._cros.ZalozitAktualizovatDoklad_PRK_PO_VZ(idDokladu, True, Nothing, Nothing, Nothing, Nothing, Nothing, True)
    End Sub

    Private Sub btnZalozitPRK_PO_VN_Click(sender As Object, e As EventArgs) Handles btnZalozitPRK_PO_VN.Click
        Dim idDokladu As Integer
        If Not CisloDokladu(txtPRK_PO_VN, idDokladu) Then Exit Sub
        Me._cros.ZalozitAktualizovatDoklad_PRK_PO_VN(idDokladu, True, Nothing, Nothing, Nothing, Nothing, Nothing, True)
    End Sub

    Private Sub btnPRK_Pred_VN_Click(sender As Object, e As EventArgs) Handles btnPRK_Pred_VN.Click
        Dim nazvyKodu(1) As String
        ' Both strings are pipe-separated lists read by position: each name in the first array
        ' element pairs with the value at the same place in the second.
        nazvyKodu(0) = "I:Su|I:Au|I:Od|I:Pa|I:Sp|I:Po|I:Zj|I:Uz|I:Np|I:OrJ|I:Ka|I:OrgC|I:Odb|I:Proj|I:AuPAP|I:TZ|I:IcoAP|I:IcoTr|M:Částka"
        nazvyKodu(1) = "231|11|61|71|51|39|0|0|0|200|0|0|0|0|0|801|121314|0|16333.00"

        Dim idDokladu As Integer
        If Not CisloDokladu(txtPRK_Pred_VN, idDokladu) Then Exit Sub
        ' The name and value arrays are passed as the third argument, where
        ' btnZalozitPRK_PO_VN_Click passes Nothing.
        Me._cros.ZalozitAktualizovatDoklad_PRK_PO_VN(idDokladu, True, nazvyKodu, Nothing, Nothing, Nothing, Nothing, True)
    End Sub

    Private Sub btnPRK_Pred_VZ_Click(sender As Object, e As EventArgs) Handles btnPRK_Pred_VZ.Click
        Dim idDokladu As Integer
        If Not CisloDokladu(txtPRK_Pred_VZ, idDokladu) Then Exit Sub
        ' Calls the PRED_VZ variant with the fixed promise type Connector.ETypPrislibu.FD.
        Me._cros.ZalozitAktualizovatDoklad_PRK_PRED_VZ(idDokladu, True, Nothing, Nothing, Nothing, Connector.ETypPrislibu.FD, True)
    End Sub


    Private Sub btnDejStavDokladu_Click(sender As Object, e As EventArgs) Handles btnDejStavDokladu.Click
        ' This and the following document buttons all use the eid typed in txtEid, not the numeric
        ' document ids.
        Me._cros.ZobrazStavDokladu(txtEid.Text)
    End Sub

    Private Sub btnOdeslatDoklad_Click(sender As Object, e As EventArgs) Handles btnOdeslatDoklad.Click
        Me._cros.OdeslatDokladDoSchvalovani(txtEid.Text, True, True)
    End Sub

    Private Sub btnUhradDoklad_Click(sender As Object, e As EventArgs) Handles btnUhradDoklad.Click
        ' Sets the payment date to the value in dtpDatumUhrady; btnZrusitUhradu_Click calls
        ' SmazDatumUhradyDokladu for the same eid.
        Me._cros.NastavDatumUhradyDokladu(txtEid.Text, dtpDatumUhrady.Value, True)
    End Sub

    Private Sub btnPridatPrilohu_Click(sender As Object, e As EventArgs) Handles btnPridatPrilohu.Click
        'musíme se byť připojeni, jinak napočítáme následující volání z předchozí
        Me._cros.PridatAktualizovatPrilohu(txtEid.Text, CInt(txtPrilohaId.Text), True)
    End Sub

    Private Sub btnZrusitUhradu_Click(sender As Object, e As EventArgs) Handles btnZrusitUhradu.Click
        Me._cros.SmazDatumUhradyDokladu(txtEid.Text, True)

    End Sub

    Private Sub btnZobrazPrubeh_Click(sender As Object, e As EventArgs) Handles btnZobrazPrubeh.Click
        ' Initialize is given a caption and a message; btnSchovejPrubeh_Click ends it through
        ' StopPruheb on the same instance.
        _frmPrubeh.Initialize("Čekání na odpověď ws Croseus", "Probíhá nějaká událost")
    End Sub

    Private Sub btnSchovejPrubeh_Click(sender As Object, e As EventArgs) Handles btnSchovejPrubeh.Click
        _frmPrubeh.StopPruheb()
    End Sub

    Private Function getIcoMajiteleZTxt(nazevAkce As String, showMessage As Boolean) As Double
        Dim icoMajitele As Double
        icoMajitele = 0
        Try
            ' TryParse sets icoMajitele to 0 when parsing fails, so text such as "12a" gives 0
            ' with no exception.
            Double.TryParse(txtIcoMajitele.Text, icoMajitele)
        Catch ex As Exception
            icoMajitele = 0
        End Try
        ' Only 0 counts as missing; a negative or decimal number passes through unchanged.
        If icoMajitele = 0 And showMessage = True Then
            Dim msgDesc As String = "Pro provedení akce " & nazevAkce & " je zapotřebí nastavit parametr IČO majitele. Nelze pokračovat v dokončení akce."
            MessageBox.Show(msgDesc, "Konfigurace schvalování Croseus", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return icoMajitele
    End Function

    Private Sub naplListIcoMajitele()
        Dim selectArray(0) As String
        Dim sql As String = "SELECT nazev_polozky FROM sau_uziv_nast " &
                            "WHERE nazev_polozky like 'CROS_UseCros%' "
        Dim nazev_polozky As String
        lstIcoMajitele.Items.Clear()

        ' Reads through ConnectionKeeper.ConnString, not through the connector's connection. The
        ' Using blocks close the reader, the command and the connection even if a read throws.
        Using oleDbConnection As New OleDbConnection(ConnectionKeeper.ConnString)
            oleDbConnection.Open()
            Using command As New OleDbCommand(sql, oleDbConnection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    With reader
                        While reader.Read

                            nazev_polozky = DbVal.ToStr(.Item(0))
                            ' A name that is exactly the prefix shows the placeholder "IČO = 0!";
                            ' a longer one keeps only its suffix, so "CROS_UseCros12345678" shows
                            ' "12345678".
                            If nazev_polozky.Length = "CROS_UseCros".Length Then
                                nazev_polozky = "IČO = 0!"
                            ElseIf nazev_polozky.Length > "CROS_UseCros".Length Then
                                nazev_polozky = nazev_polozky.Substring("CROS_UseCros".Length)
                            End If
                            lstIcoMajitele.Items.Add(nazev_polozky)
                        End While
                    End With
                End Using
            End Using

        End Using


    End Sub

    Private Sub bntIcoMajitele_Click(sender As Object, e As EventArgs) Handles bntIcoMajitele.Click
        ' Does nothing when the gconnect text is empty. Otherwise it initializes the connector
        ' first if it is not initialized, because the list is filled only after that.
        If Me.txtGconnect.Text.Length > 0 Then
            If Not CType(Me._cros, ComConnectorPredek).Initialized Then
                'musíme nejprve initializovat knihovnu
                Me.btnInitialize_Click(sender, e)
            End If
            Me.naplListIcoMajitele()
        End If

    End Sub

    Private Sub lstIcoMajitele_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstIcoMajitele.SelectedIndexChanged
        ' The placeholder item is never copied into the text box, so choosing it leaves the
        ' current IČO unchanged.
        If lstIcoMajitele.SelectedItems.Count > 0 AndAlso lstIcoMajitele.SelectedItem.ToString <> "IČO = 0!" Then
            txtIcoMajitele.Text = lstIcoMajitele.SelectedItem.ToString
        End If
    End Sub
End Class
