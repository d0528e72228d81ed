' Shows notification subscribers and the subjects they track. The upper grid lists subscribers
' filtered by state. The lower grid shows the tracked subjects of the current row, coloured by
' insolvency state. Selecting a subscriber runs ZobrazZaznam, which fills the detail text boxes
' and calls ZobrazSledovaneSubjekty; the _predplatitel field holds that subscriber and also
' decides whether selection events are acted on. Commands either re-verify the subjects of
' selected subscribers in ISIR, or verify all their subjects and email each subscriber a report,
' writing every outcome to the event log. A toolbar and a menu strip carry the same commands, and
' only one of them is shown, depending on NamedPipesCmdStart.
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.SpolecneKlient

Public Class FrmPredplatiteleNotifikaciSeznam
    ''' <summary>
    ''' Current subscriber, or Nothing when the grid has no current row. NaplnSeznamPredplatitelu
    ''' and ZobrazZaznam set it. ZobrazSledovaneSubjekty and the CSV export read it, and
    ''' dgvPredplatitele_SelectionChanged acts only while it is not Nothing.
    ''' </summary>
    Protected _predplatitel As PredplatitelNotifikaci = Nothing


    ''' <summary>
    ''' Only one of the two state combo boxes gets the enum values here. It must be the same box
    ''' that NaplnSeznamPredplatitelu() reads in the same mode, or the cast of SelectedItem there
    ''' would get Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        If Nastaveni.Globalni.NamedPipesCmdStart Then    ' při spuštění z příkazové řádky jsou vidět tlačítka na menu a nejsou vidět tlačítka v tlačítkové liště
            tspToolbar.Visible = False
            ToolStripMenuBtns.Visible = True

            ' Setting DataSource raises SelectedIndexChanged now, but the handler does nothing
            ' because the subscriber grid is still unbound. The first real load happens in the
            ' Load handler.
            tscboStavPredplatitele1.ComboBox.DataSource = [Enum].GetValues(GetType(PredplatitelNotifikaci.EStavPredplatitele))
        Else
            tspToolbar.Visible = True
            ToolStripMenuBtns.Visible = False

            tscboStavPredplatitele.ComboBox.DataSource = [Enum].GetValues(GetType(PredplatitelNotifikaci.EStavPredplatitele))
        End If

        ' Filter for the subject grid. Its selected value is cast to StavKonkursu.EStavIsirFiltr
        ' in ZobrazSledovaneSubjekty, so the items must stay values of that enum.
        cbStavKonkursu.DataSource = [Enum].GetValues(GetType(StavKonkursu.EStavIsirFiltr))
        If cbStavKonkursu.Items.Count > 0 Then   'protože Nemá některou verzi MS .Net Frameworku jsou všechny combx prázdné !!!!!
            cbStavKonkursu.SelectedIndex = 0     ' v některých verzích frameworku chyběl v DataSource první prázdný řádek   Způsobené nějakou dopatchovanou chybou  !!!!!
        End If
    End Sub

    ''' <summary>
    ''' Single source of the subscriber list, used both for the grid and for "send to all". Derived
    ''' forms can override it to return a different list. The second argument is always an empty
    ''' string here.
    ''' </summary>
    Protected Overridable Function GetSeznamPredplatitelu(ByVal stavPredplatitele As PredplatitelNotifikaci.EStavPredplatitele) As PredplatitelNotifikaciSeznam
        Return PredplatitelNotifikaciSeznam.DejSeznam(stavPredplatitele, "")
    End Function

    ''' <summary>
    ''' Reads the state filter from whichever combo box the constructor filled for the current mode,
    ''' then reloads the grid through the overload below.
    ''' </summary>
    Private Sub NaplnSeznamPredplatitelu()
        If (Nastaveni.Globalni.NamedPipesCmdStart) Then
            NaplnSeznamPredplatitelu(CType(tscboStavPredplatitele1.SelectedItem, PredplatitelNotifikaci.EStavPredplatitele))
        Else
            NaplnSeznamPredplatitelu(CType(tscboStavPredplatitele.SelectedItem, PredplatitelNotifikaci.EStavPredplatitele))
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the subscriber grid to a fresh list for the given state, then refreshes the detail
    ''' panel and the subject grid from the new current row.
    ''' </summary>
    Private Sub NaplnSeznamPredplatitelu(ByVal stavPredplatitele As PredplatitelNotifikaci.EStavPredplatitele)
        With dgvPredplatitele
            ' Clearing the field before rebinding makes dgvPredplatitele_SelectionChanged skip
            ' ZobrazZaznam for the selection events the rebind raises. The panel is then refreshed
            ' once, explicitly, after binding finishes.
            _predplatitel = Nothing
            ' Unbinding first makes the grid drop its old rows before it takes the new list
            ' object.
            .DataSource = Nothing
            .DataSource = GetSeznamPredplatitelu(stavPredplatitele)

            ' Only sets the arrow on the header; it does not sort the list. The If avoids an
            ' exception when no column of that name exists.
            If .Columns("Název") IsNot Nothing Then
                .Columns("Název").HeaderCell.SortGlyphDirection = SortOrder.Ascending
            End If

            If .CurrentRow IsNot Nothing Then
                _predplatitel = CType(.CurrentRow.DataBoundItem, PredplatitelNotifikaci)
            Else
                _predplatitel = Nothing
            End If

            ZobrazZaznam()

        End With
    End Sub

    ''' <summary>
    ''' Defines the subscriber grid columns by hand, with AutoGenerateColumns off, so only these six
    ''' appear. Each column binds to the named property of PredplatitelNotifikaci, such as Ico or
    ''' LoginFx. Load must call this before the first fill.
    ''' </summary>
    Protected Sub NastavitHlavickuGriduPredplatitele()

        With dgvPredplatitele
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()

            UiTools.PridejSloupec(dgvPredplatitele, "IČO", "Ico", 65, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Název", "Nazev", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Aktivní", "AktivniStr", 50, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Typ reportu", "TypReportu", 75, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Uživatel", "LoginFx", 70, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Poslední email", "DatumOdeslaniEmailu", 90, DataGridViewContentAlignment.MiddleCenter, Nothing, True)

            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

        End With
    End Sub

    ''' <summary>
    ''' Asks for confirmation before deleting. DefaultButton2 makes "No" the default, so pressing
    ''' Enter does not delete. After a delete by Id the whole list is reloaded, and the current row
    ''' moves to whatever the new list provides.
    ''' </summary>
    Private Sub Vymazat()
        If dgvPredplatitele.CurrentRow IsNot Nothing Then
            Dim p As PredplatitelNotifikaci = CType(dgvPredplatitele.CurrentRow.DataBoundItem, PredplatitelNotifikaci)
            If MsgBox("Opravdu chcete vymazat předplatitele notifikací " + p.Nazev + " (IČO " + p.Ico + ") ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Title:="Pozor") = MsgBoxResult.Yes Then
                PredplatitelNotifikaciSeznam.DbVymazat(p.Id)
                NaplnSeznamPredplatitelu()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the current row of the subscriber grid into _predplatitel, then either shows its
    ''' fields and subjects or clears every detail control.
    ''' </summary>
    Protected Sub ZobrazZaznam()

        If dgvPredplatitele.CurrentRow IsNot Nothing Then
            _predplatitel = CType(dgvPredplatitele.CurrentRow.DataBoundItem, PredplatitelNotifikaci)
        Else
            _predplatitel = Nothing
        End If

        Me.Refresh()
        If _predplatitel IsNot Nothing Then
            With _predplatitel
                txtPredplatitel.Text = .Nazev
                txtEmail.Text = .Email
                ' IIf returns Object, which is why ToString is needed. Neaktivni = True shows
                ' "Neaktivní"; anything else shows "Aktivní".
                txtStav.Text = IIf(.Neaktivni, "Neaktivní", "Aktivní").ToString
                txtTypReportu.Text = .TypReportu.ToString
                txtUzivatelFx.Text = .LoginFx
            End With
            ' Loads the subject grid for this subscriber with the current state filter.
            ZobrazSledovaneSubjekty()
        Else
            txtPredplatitel.Text = ""
            txtEmail.Text = ""
            txtStav.Text = ""
            txtTypReportu.Text = ""
            txtUzivatelFx.Text = ""

            ' Unbinding here is what empties the subject grid when there is no subscriber, because
            ' ZobrazSledovaneSubjekty exits early in that case.
            dgvSledovaneSubjekty.DataSource = Nothing

            lblPocetPredplatitelu.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Defines the subject grid columns by hand. The strings after the alignment serve as the
    ''' tooltip text, for example "Rodné číslo". One checkbox column shows ZmenaStavu and one link
    ''' column shows urlDetailRizeni. The double-click handler relies on the link column to open
    ''' ISIR.
    ''' </summary>
    Private Sub NastavitHlavickuGriduSledovanychSubjektu()
        With dgvSledovaneSubjekty
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()

            UiTools.PridejSloupec(dgvSledovaneSubjekty, "IČO", "IcoSubjektu", 70, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "RČ", "RcSubjektu", 80, DataGridViewContentAlignment.MiddleCenter, "Rodné číslo", True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Narození", "DatumNarozeniStr", 75, DataGridViewContentAlignment.MiddleCenter, "Datum narození", True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Název", "NazevSubjektuUplny", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Stav", "StavKonkursuStr", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Stav od", "StavOd", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Ověřeno", "DatumOvereni", 100, DataGridViewContentAlignment.MiddleCenter, "Datum posledního ověření v ISIR", True)

            UiTools.PridejSloupecCheckBox(dgvSledovaneSubjekty, "Změna", "ZmenaStavu", 55, DataGridViewContentAlignment.MiddleCenter, "Indikuje změnu stavu při posledním ověřování")
            UiTools.PridejSloupecUrl(dgvSledovaneSubjekty, "Detail v ISIR", "urlDetailRizeni", 80, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Předchozí stav", "StavKonkursuPredchoziStr", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Předchozí stav od", "StavOdPredchozi", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)

            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Sledován od", "SledovanOd", 75, DataGridViewContentAlignment.MiddleCenter, Nothing, True)

            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        End With
    End Sub

    ''' <summary>
    ''' Reloads the current subscriber's subjects from the state filter and the "any record"
    ''' checkbox. It then recolours the rows and updates the position label. It does nothing when no
    ''' subscriber is selected.
    ''' </summary>
    Private Sub ZobrazSledovaneSubjekty()
        If _predplatitel Is Nothing Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Both filter values are always passed. When chkJakykolivZaznam is checked, the combo box
        ' is disabled, but its selected value is still sent.
        Dim seznam As SledovanySubjektList = _predplatitel.DejSeznamSledovanychSubjektu(CType(cbStavKonkursu.SelectedItem, StavKonkursu.EStavIsirFiltr), chkJakykolivZaznam.Checked)
        ' Rebinds through SetDataSourceKeepSortOrder rather than setting DataSource directly. The
        ' colours are applied afterwards because they live on the row objects the rebind creates.
        dgvSledovaneSubjekty.SetDataSourceKeepSortOrder(seznam)


        ObarviStavy()

        Me.Refresh()

        ' Position or count text for the subject grid. The empty string is the label argument that
        ' UiTools.DejPoziciRadku takes.
        lblPocetSubjektu.Text = SpolecneKlient.UiTools.DejPoziciRadku(dgvSledovaneSubjekty, "")

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Paints each subject row with the background colour of its StavKonkursu. The cast assumes
    ''' every row is bound to a SledovanySubjekt. The Sorted handler calls this again after a column
    ''' sort.
    ''' </summary>
    Private Sub ObarviStavy()
        For Each row As DataGridViewRow In dgvSledovaneSubjekty.Rows
            row.DefaultCellStyle.BackColor = CType(row.DataBoundItem, SledovanySubjekt).StavKonkursu.BarvaPozadi
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the subject detail modally by Id and disposes it when it closes. It then reloads the
    ''' subject grid so any change made in the dialog is shown.
    ''' </summary>
    Private Sub ZobrazSledovanySubjekt()
        If dgvSledovaneSubjekty.CurrentRow IsNot Nothing Then
            Dim form As New FrmSledovanySubjektDetail(CType(dgvSledovaneSubjekty.CurrentRow.DataBoundItem, SledovanySubjekt).Id)
            form.ShowDialog()
            form.Dispose()

            ZobrazSledovaneSubjekty()
        End If
    End Sub

    ''' <summary>
    ''' Sends the ISIR report emails. If jenVybrane is True, it uses the selected grid rows;
    ''' otherwise it uses every active subscriber loaded fresh from GetSeznamPredplatitelu, whatever
    ''' the grid filter. Subscribers with report type _Nezasílat are dropped. The distinct subjects
    ''' of the rest are verified in ISIR in one call. Each subscriber then reloads its subjects and
    ''' is sent one email built in the configured format. Every send, failure and skipped empty
    ''' report is written to the event log.
    ''' </summary>
    Private Sub RozeslatNotifikace(ByVal jenVybrane As Boolean)
        If jenVybrane And dgvPredplatitele.SelectedRows.Count = 0 Then
            MsgBox("Nejsou vybráni žádní předplatitelé", MsgBoxStyle.Exclamation, Title:="Upozornění")
            Exit Sub
        End If

        ' Any answer other than No continues. With YesNo buttons that means only Yes.
        If MsgBox("Chcete nyní ověřit stav subjektů a rozeslat notifikace " + IIf(jenVybrane, "VYBRANÝM", "VŠEM aktivním (bez ohledu na aktuální výběr)").ToString + " předplatitelům?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Title:="Dotaz") <> MsgBoxResult.No Then
            Dim seznamPredplatitelu As New PredplatitelNotifikaciSeznam

            If jenVybrane Then
                For Each row As DataGridViewRow In dgvPredplatitele.SelectedRows
                    seznamPredplatitelu.Add(CType(row.DataBoundItem, PredplatitelNotifikaci))
                Next
            Else
                ' Replaces the empty list created above, so the selection in the grid plays no
                ' part in "send to all".
                seznamPredplatitelu = GetSeznamPredplatitelu(PredplatitelNotifikaci.EStavPredplatitele.Aktivní)
            End If

            Dim sHtmlBody As String = ""
            Dim mailSender As New MailSender
            Dim sZprava As String
            Dim sChyboveZpravy As String = ""

            lblInfo.Visible = True
            pgbPrubeh.Visible = True
            Dim pocet As Int32 = 0

            Dim chybaOdesilani As Boolean = False

            Dim pocetSubjektu As Int32 = 0
            Dim seznamPodporovanychPredplatitelu As New PredplatitelNotifikaciSeznam
            Dim seznamPodporovanychPredplatitelu_Hlupy As New PredplatitelNotifikaciSeznam

            Dim seznamSubjektuVsichPredplatitelu As New SledovanySubjektList
            Dim prazdnyReport As Boolean = False

            Dim dotazovaniMailText As String = ""


            'vyřazeni neodesílatelu
            For Each predplatitel As PredplatitelNotifikaci In seznamPredplatitelu
                ' Both lists receive the same subscriber objects. The first feeds the subject
                ' collection, and the second is the one looped over when reloading subjects and
                ' sending.
                If predplatitel.TypReportu <> PredplatitelNotifikaci.ETypReportu._Nezasílat Then
                    seznamPodporovanychPredplatitelu_Hlupy.Add(predplatitel)
                    seznamPodporovanychPredplatitelu.Add(predplatitel)
                End If
            Next

            Dim so As SledovanySubjektList = PredplatitelNotifikaciSeznam.DejSeznamSledovanychSubjektu(seznamPodporovanychPredplatitelu)    'ze seznamu subjektů vytřídí jedinečné subjekty unikátně i podle rozdílných konkurzů

            Me.Cursor = Cursors.WaitCursor

            ' Moves the bar to the halfway mark while verification runs. The division yields a
            ' Double that is converted to Integer on assignment; for example, a Maximum of 100
            ' gives 50.
            pgbPrubeh.Value = pgbPrubeh.Maximum / 2
            lblInfo.Text = "Ověřuje se stav subjektů"
            Me.Refresh()

            ' Verification must finish before the reload below. Otherwise the reports would be
            ' built from subject states read before the check.
            IreManager.OveritVIsirSledovaneSubjekty(so)


            For Each p In seznamPodporovanychPredplatitelu_Hlupy
                ' Reloads each subscriber's subjects so the reports carry the states just written
                ' by the verification.
                p.NactiSledovaneSubjekty()
            Next

            Dim _bobld As New EmailBodyBuilder

            ' One MailSender serves every message, so the HTML flag is set once from the global
            ' setting before the loop.
            mailSender.IsMessageBodyHtml = (Nastaveni.Globalni.EmailFormat = Nastaveni.EEmailFormat.Html)
            pocet = 0
            For Each p In seznamPodporovanychPredplatitelu_Hlupy
                pocet = pocet + 1
                ' Fills the second half of the bar in proportion to subscribers handled. For
                ' example, with a Maximum of 100 and 3 subscribers, the first gives 33.33, which
                ' converts to 33. A subscriber skipped later as empty still advances the bar,
                ' because the update comes before the check.
                pgbPrubeh.Value = (pgbPrubeh.Maximum * pocet) / seznamPodporovanychPredplatitelu_Hlupy.Count
                lblInfo.Text = String.Format("Odesílá se email: {0}", p.Nazev)
                Me.Refresh()
                'vygenerovani mailu
                If Nastaveni.Globalni.EmailFormat = Nastaveni.EEmailFormat.PlainText Then
                    ' In plain-text mode, the count used for the empty-report check and for the
                    ' subject line is whatever pocetSubjektu holds after this call.
                    sHtmlBody = p.VytvoritReportSledovanychSubjektuProEmail_PlainText(pocetSubjektu)
                    ' An empty report is skipped only when the setting forbids sending empty
                    ' emails. Otherwise an email with zero subjects is sent as usual.
                    If pocetSubjektu = 0 AndAlso Nastaveni.Globalni.EmailNeposilatPrazdny Then
                        sZprava = String.Format("Předplatiteli ""{0}"" nemohl být odeslán email s prázdným seznamem subjektů, kvůli zákazu v Nastavení aplikace.", p.Nazev)
                        UdalostList.ZapisUdalost(sZprava, Udalost.ETypUdalosti.Ruční_notifikace, 0, False)

                        prazdnyReport = True
                        ' Names build up with a leading comma, for example ",A,B". The first
                        ' character is removed before the summary message is shown.
                        dotazovaniMailText = dotazovaniMailText & "," & p.Nazev

                        Continue For
                    End If
                Else
                    ' Filtering must happen before counting. The count, the empty check, the
                    ' subject line and the template body all use the filtered SledovaneSubjekty.
                    p.FiltrujSubjektyProEmail()
                    pocetSubjektu = p.SledovaneSubjekty.Count

                    If pocetSubjektu <= 0 AndAlso Nastaveni.Globalni.EmailNeposilatPrazdny Then
                        sZprava = String.Format("Předplatiteli ""{0}"" nemohl být odeslán email s prázdným seznamem subjektů, kvůli zákazu v Nastavení aplikace.", p.Nazev)
                        UdalostList.ZapisUdalost(sZprava, Udalost.ETypUdalosti.Ruční_notifikace, 0, False)

                        prazdnyReport = True
                        dotazovaniMailText = dotazovaniMailText & "," & p.Nazev

                        Continue For
                    End If

                    ' The "changes only" report type gets its own HTML template, and every other
                    ' type gets the full template. BuildBody fills the template from the
                    ' subscriber, and the result is read back from Body.
                    If p.TypReportu = PredplatitelNotifikaci.ETypReportu.Jen_změny Then
                        sHtmlBody = BusinessResources.GetResourceIreEmailHtmlSablonaJenZmeny  'tvoreni html mailu
                    Else
                        sHtmlBody = BusinessResources.GetResourceIreEmailHtmlSablonaVsechny
                    End If

                    _bobld.BuildBody(sHtmlBody, p)
                    sHtmlBody = _bobld.Body 'tvoreni html mailu
                End If


                Dim mailSubject As String
                If p.TypReportu = PredplatitelNotifikaci.ETypReportu.Jen_změny Then
                    ' For "changes only" the number is labelled as changes, otherwise as subjects.
                    ' Both take the same pocetSubjektu value.
                    mailSubject = String.Format("Helios Fenix - Sledování subjektů v ISIR. Počet změn = {0}", pocetSubjektu.ToString)
                Else
                    mailSubject = String.Format("Helios Fenix - Sledování subjektů v ISIR. Počet subjektů = {0}", pocetSubjektu.ToString)
                End If

                ' SendMail returns success, and on failure puts its error text into
                ' sChyboveZpravy, which the failure log entry includes. Only a successful send
                ' stamps DatumOdeslaniEmailu and writes it to the database.
                If mailSender.SendMail(p.Email, "", "", mailSubject, sHtmlBody, sChyboveZpravy) Then
                    p.DatumOdeslaniEmailu = Now()
                    p.DbUpdateDatumOdeslaniEmailu()

                    sZprava = String.Format("Úspěšně odeslána ruční emailová notifikace předplatiteli {0}", p.Nazev)
                    UdalostList.ZapisUdalost(sZprava, Udalost.ETypUdalosti.Ruční_notifikace, 0, False)
                Else
                    sZprava = String.Format("Potíže s odesláním ruční emailové notifikace předplatiteli {0}. Komu: {1} Zpráva: {2}", p.Nazev, p.Email, sChyboveZpravy)
                    UdalostList.ZapisUdalost(sZprava, Udalost.ETypUdalosti.Ruční_notifikace, 0, False)

                    chybaOdesilani = True
                End If
            Next

            ' Any failed send shows only the warning. In that case the note about skipped empty
            ' reports is not displayed, although those skips are still in the event log.
            If chybaOdesilani Then
                MsgBox("Při odesílání emailů došlo k potížím. Více informací v Evidenci událostí.", MsgBoxStyle.Exclamation, Title:="Upozornění")
            Else
                If prazdnyReport Then
                    ' Strips the leading comma added at each skip. This is reached only when
                    ' prazdnyReport is True, so at least one name was appended and the string is
                    ' not empty.
                    dotazovaniMailText = dotazovaniMailText.Remove(0, 1)
                    sZprava = "Proces proběhl úspěšně." & vbCrLf & "Některým předplatitelům (" & dotazovaniMailText & ") však nemohl být odeslán email." & vbCrLf & vbCrLf
                    If prazdnyReport Then
                        sZprava = sZprava & "V Nastavení aplikace je zakázáno odesílat email s prázdným seznamem subjektů." & vbCrLf & vbCrLf
                    End If
                    sZprava = sZprava & "Více v Evidenci událostí."
                Else
                    sZprava = "Odeslání emailů proběhlo úspěšně."
                End If

                MsgBox(sZprava, MsgBoxStyle.Information, Title:="Informace")
            End If

            Me.Cursor = Cursors.Default

            ' Resets and hides the progress controls, then reloads the current subscriber's
            ' subjects so freshly verified states appear.
            pgbPrubeh.Value = 0
            pgbPrubeh.Visible = False
            lblInfo.Text = ""
            lblInfo.Visible = False

            ZobrazSledovaneSubjekty()

        End If

    End Sub

    ''' <summary>
    ''' Re-verifies in ISIR, one subject at a time, the distinct subjects of the selected
    ''' subscribers. No emails are sent. Subjects verified within the last WsBatchExclude hours are
    ''' skipped. After every WsBatchSize verifications the loop pauses for WsBatchPause seconds.
    ''' </summary>
    Private Sub OveritProVybranePredplatitele()
        If dgvPredplatitele.SelectedRows.Count = 0 Then
            MsgBox("Nejsou vybráni žádní předplatitelé", MsgBoxStyle.Exclamation, Title:="Upozornění")
            Exit Sub
        End If

        If MsgBox("Chcete nyní u vybraných předplatitelů ověřit stav jejich sledovaných subjektů?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Title:="Dotaz") <> MsgBoxResult.No Then

            Dim seznamPredplatitelu As New PredplatitelNotifikaciSeznam

            For Each row As DataGridViewRow In dgvPredplatitele.SelectedRows
                seznamPredplatitelu.Add(CType(row.DataBoundItem, PredplatitelNotifikaci))
            Next

            Dim seznamSubjektu As SledovanySubjektList = PredplatitelNotifikaciSeznam.DejSeznamSledovanychSubjektu(seznamPredplatitelu)


            lblInfo.Visible = True
            pgbPrubeh.Visible = True
            Dim pocetNactenych As Int32 = 0
            Me.Cursor = Cursors.WaitCursor

            Dim pocetBalik As Int32 = 0 'Balíky
            For Each subjekt In seznamSubjektu
                pocetNactenych += 1
                ' DateDiff counts whole hour boundaries between the last check and now. For
                ' example, with WsBatchExclude = 24, a subject last checked 30 hours ago is
                ' verified, and one checked 5 hours ago is skipped.
                If DateDiff(DateInterval.Hour, subjekt.DejPosledniDatumOvereni, Now) >= Nastaveni.Globalni.WsBatchExclude Then

                    ' Progress and the "n/total" label change only for subjects actually verified,
                    ' so skipped subjects make the bar jump.
                    pgbPrubeh.Value = (pgbPrubeh.Maximum * pocetNactenych) / seznamSubjektu.Count
                    lblInfo.Text = String.Format("Zpracovává se: ({0}/{1}) {2}", pocetNactenych.ToString, seznamSubjektu.Count.ToString, subjekt.NazevSubjektuUplny)
                    Me.Refresh()

                    subjekt.OveritVIsir()

                    pocetBalik += 1
                End If

                'Balíky
                If pocetBalik >= Nastaveni.Globalni.WsBatchSize Then
                    pocetBalik = 0
                    System.Threading.Thread.Sleep(Nastaveni.Globalni.WsBatchPause * 1000)
                End If

                Me.Refresh()

            Next

            Me.Cursor = Cursors.Default

            pgbPrubeh.Value = 0
            pgbPrubeh.Visible = False
            lblInfo.Text = ""
            lblInfo.Visible = False

            ZobrazSledovaneSubjekty()

        End If

    End Sub

    ''' <summary>
    ''' F9 triggers "send to all" through the toolbar button. The key is still passed to the base
    ''' class, so it is not marked as handled here.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.F9
                tsbRozeslatVse.PerformClick()
        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Writes the subject list currently bound to the grid, together with the current subscriber,
    ''' to a CSV file. The returned path is opened with whatever program the system associates with
    ''' that file type. Nothing happens without a subscriber or a bound list.
    ''' </summary>
    Private Sub VystupDoCsvSpustitExcel()
        If _predplatitel IsNot Nothing AndAlso dgvSledovaneSubjekty.DataSource IsNot Nothing Then
            Me.Cursor = Cursors.WaitCursor
            Dim filePath As String = SledovaneSubjektyTools.VystupDoCSV(_predplatitel, CType(dgvSledovaneSubjekty.DataSource, SledovanySubjektList))
            Me.Cursor = Cursors.Default

            Diagnostics.Process.Start(filePath)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes both position labels each time the form becomes active, because the grids may have
    ''' changed while another window had focus.
    ''' </summary>
    Private Sub frmPredplatiteleNotifikaciSeznam_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        lblPocetPredplatitelu.Text = SpolecneKlient.UiTools.DejPoziciRadku(dgvPredplatitele, "")
        lblPocetSubjektu.Text = SpolecneKlient.UiTools.DejPoziciRadku(dgvSledovaneSubjekty, "")
    End Sub

    Private Sub frmPredplatiteleNotifikaciSeznam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F5 reloads the subscriber list with the current state filter.
        If e.KeyCode = Keys.F5 Then
            NaplnSeznamPredplatitelu()
        End If
    End Sub

    ''' <summary>
    ''' Columns are defined first so that the first fill binds to them rather than to generated
    ''' columns. That fill then also loads the detail panel and subject grid through ZobrazZaznam.
    ''' </summary>
    Private Sub frmPredplatiteleNotifikaciSeznam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NastavitHlavickuGriduPredplatitele()
        NastavitHlavickuGriduSledovanychSubjektu()

        NaplnSeznamPredplatitelu()
    End Sub

    Private Sub frmPredplatiteleNotifikaciSeznam_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Stores the form's state through FormStateSaver each time it closes.
        FormStateSaver.Ulozit(Me)
    End Sub

    ''' <summary>
    ''' Overridable so derived forms can supply another detail form. Id 0 is what is passed for a
    ''' new subscriber.
    ''' </summary>
    Protected Overridable Function CreateNewFrmPredplatiteleNotifikaciDetail() As FrmPredplatiteleNotifikaciDetail
        Return New FrmPredplatiteleNotifikaciDetail(0, "")
    End Function

    Protected Overridable Function OpenExistingFrmPredplatiteleNotifikaciDetail(ByVal predplatitelId As Integer) As FrmPredplatiteleNotifikaciDetail
        Return New FrmPredplatiteleNotifikaciDetail(predplatitelId, "")
    End Function

    Private Sub tsbNovy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNovy.Click
        Dim frm As FrmPredplatiteleNotifikaciDetail = CreateNewFrmPredplatiteleNotifikaciDetail()
        frm.IsNew = True
        ' Preselects the second report type in the new-subscriber dialog. After the dialog closes,
        ' the whole list is reloaded so a newly saved subscriber appears.
        frm.cboTypReportu.SelectedIndex = 1

        frm.ShowDialog()
        NaplnSeznamPredplatitelu()
    End Sub

    Private Sub tsbDeaktivovat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeaktivovat.Click
        If dgvPredplatitele.CurrentRow IsNot Nothing Then
            ' Builds a separate PredplatitelNotifikaci from the row's Id rather than using the
            ' bound object. It calls DbDeaktivovat with that object's current Neaktivni value,
            ' then reloads the list so the grid shows the stored state.
            Dim p As New PredplatitelNotifikaci(CType(dgvPredplatitele.CurrentRow.DataBoundItem, PredplatitelNotifikaci).Id)
            If p IsNot Nothing Then
                p.DbDeaktivovat(p.Neaktivni)
                NaplnSeznamPredplatitelu()
            End If
        End If
    End Sub

    Private Sub tsbVymazat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbVymazat.Click
        Vymazat()
    End Sub

    Private Sub tbsAktualizovat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbsAktualizovat.Click
        NaplnSeznamPredplatitelu()
    End Sub

    ''' <summary>
    ''' Opens the detail dialog for the current row, then reloads the bound object in place through
    ''' NaplnDleId. The grid row and the detail panel then show the edits without rebinding the
    ''' whole list.
    ''' </summary>
    Private Sub tsbDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDetail.Click
        If dgvPredplatitele.CurrentRow IsNot Nothing Then
            Me.Cursor = Cursors.WaitCursor
            Dim p As PredplatitelNotifikaci = CType(dgvPredplatitele.CurrentRow.DataBoundItem, PredplatitelNotifikaci)

            Dim frm As FrmPredplatiteleNotifikaciDetail = OpenExistingFrmPredplatiteleNotifikaciDetail(p.Id)
            frm.IsNew = False
            frm.ShowDialog()

            p.NaplnDleId(p.Id)
            ZobrazZaznam()

            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub dgvPredplatitele_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPredplatitele.DoubleClick
        tsbDetail_Click(sender, e)
    End Sub

    ''' <summary>
    ''' During a rebind _predplatitel is Nothing, so these events are ignored until
    ''' NaplnSeznamPredplatitelu has finished and set it.
    ''' </summary>
    Protected Sub dgvPredplatitele_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPredplatitele.SelectionChanged
        If dgvPredplatitele.CurrentRow IsNot Nothing And _predplatitel IsNot Nothing Then
            'pridano kvuli pridani Predplatitele ze seznamu sledovanych subjektu
            ZobrazZaznam()
            If dgvPredplatitele.Visible Then
                lblPocetPredplatitelu.Text = SpolecneKlient.UiTools.DejPoziciRadku(dgvPredplatitele, "")
                ' With more than one row selected, the label shows the count of selected rows
                ' instead of the position.
                If dgvPredplatitele.SelectedRows.Count > 1 Then
                    lblPocetPredplatitelu.Text = mdiMain.DejPoctyRadku(dgvPredplatitele, "vybráno")
                End If
            End If
        End If
    End Sub

    Private Sub dgvSledovaneSubjekty_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvSledovaneSubjekty.DoubleClick
        ' A double-click on a cell that UiTools.OpenWebIsirFromCurrentCell handles opens ISIR in
        ' the browser. When it returns False, the subject detail dialog opens instead.
        If Not UiTools.OpenWebIsirFromCurrentCell(Me.dgvSledovaneSubjekty) Then
            ZobrazSledovanySubjekt()
        End If
    End Sub

    Private Sub dgvSledovaneSubjekty_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvSledovaneSubjekty.SelectionChanged
        lblPocetSubjektu.Text = SpolecneKlient.UiTools.DejPoziciRadku(dgvSledovaneSubjekty, "")
    End Sub

    Private Sub tsbOveritVybrane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOveritVybrane.Click
        OveritProVybranePredplatitele()
    End Sub

    Private Sub tsbRozeslatVybrane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRozeslatVybrane.Click
        RozeslatNotifikace(True)
    End Sub

    Private Sub tsbRozeslatVse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRozeslatVse.Click
        RozeslatNotifikace(False)
    End Sub

    Private Sub tscboStavPredplatitele_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscboStavPredplatitele.SelectedIndexChanged
        ' The guard skips reloads while the grid is still unbound, such as when the constructor
        ' assigns the combo box's DataSource.
        If dgvPredplatitele.DataSource IsNot Nothing Then
            NaplnSeznamPredplatitelu()
        End If
    End Sub

    Private Sub tscboStavPredplatitele1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tscboStavPredplatitele1.SelectedIndexChanged
        If dgvPredplatitele.DataSource IsNot Nothing Then
            NaplnSeznamPredplatitelu()
        End If
    End Sub

    Private Sub frmPredplatiteleNotifikaciSeznam_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Helper.ZobrazTema(Me, Me.Name)
    End Sub
    ''' <summary>
    ''' Sorting rebuilds the rows and loses the per-row colours, so they are painted again.
    ''' </summary>
    Private Sub dgvSledovaneSubjekty_Sorted(sender As Object, e As System.EventArgs) Handles dgvSledovaneSubjekty.Sorted
        ObarviStavy()

    End Sub

    Private Sub tsbToExcel_Click(sender As System.Object, e As System.EventArgs) Handles tsbToExcel.Click
        VystupDoCsvSpustitExcel()
    End Sub

    Private Sub tsbTisk_Click(sender As System.Object, e As System.EventArgs) Handles tsbTisk.Click
        ' Prints the subject list currently bound to the grid.
        SledovaneSubjektyTools.Tisk(CType(dgvSledovaneSubjekty.DataSource, SledovanySubjektList))
    End Sub

    Private Sub chkJakykolivZaznam_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkJakykolivZaznam.CheckedChanged
        ' With "any record" checked the state filter does not apply, so its combo box is disabled;
        ' the subject grid reloads either way.
        cbStavKonkursu.Enabled = Not chkJakykolivZaznam.Checked
        ZobrazSledovaneSubjekty()
    End Sub

    Private Sub cbStavKonkursu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbStavKonkursu.SelectedIndexChanged
        ' The same unbound-grid guard, which also covers the SelectedIndex = 0 set in the
        ' constructor.
        If dgvSledovaneSubjekty.DataSource IsNot Nothing Then
            ZobrazSledovaneSubjekty()
        End If
    End Sub

    ''' <summary>
    ''' The menu-strip items used in command-line mode forward to the toolbar handlers, so both
    ''' modes run the same logic.
    ''' </summary>
    Private Sub tsbMnuNovy_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuNovy.Click
        tsbNovy_Click(sender, e)
    End Sub

    Private Sub tsbMnuNovy_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuNovy.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuNovy)
    End Sub
    Private Sub tsbMnuNovy_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuNovy.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuDetail_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuDetail.Click
        tsbDetail_Click(sender, e)
    End Sub
    Private Sub tsbMnuDetail_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuDetail.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuDetail)
    End Sub
    Private Sub tsbMnuDetail_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuDetail.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub
    Private Sub tsbMnuDeaktivovat_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuDeaktivovat.Click
        tsbDeaktivovat_Click(sender, e)
    End Sub
    Private Sub tsbMnuDeaktivovat_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuDeaktivovat.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuDeaktivovat)
    End Sub
    Private Sub tsbMnuDeaktivovat_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuDeaktivovat.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuVymazat_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuVymazat.Click
        tsbVymazat_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Handles the MouseEnter of tsbMnuVymazat and shows that item's tooltip.
    ''' </summary>
    Private Sub tsbMnuOveritDavkove_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuVymazat.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuVymazat)
    End Sub
    Private Sub tsbMnuVymazat_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuVymazat.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuOveritVybrane_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuOveritVybrane.Click
        tsbOveritVybrane_Click(sender, e)
    End Sub
    Private Sub tsbMnuOveritVybrane_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuOveritVybrane.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuOveritVybrane)
    End Sub
    Private Sub tsbMnuOveritVybrane_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuOveritVybrane.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuAktualizovat_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuAktualizovat.Click
        tbsAktualizovat_Click(sender, e)
    End Sub
    Private Sub tsbMnuAktualizovat_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuAktualizovat.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuAktualizovat)
    End Sub
    Private Sub tsbMnuAktualizovat_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuAktualizovat.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuRozeslatVybrane_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuRozeslatVybrane.Click
        tsbRozeslatVybrane_Click(sender, e)
    End Sub
    Private Sub tsbMnuRozeslatVybrane_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuRozeslatVybrane.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuRozeslatVybrane)
    End Sub
    Private Sub tsbMnuRozeslatVybrane_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuRozeslatVybrane.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuRozeslatVse_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuRozeslatVse.Click
        tsbRozeslatVse_Click(sender, e)
    End Sub
    Private Sub tsbMnuRozeslatVse_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuRozeslatVse.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuRozeslatVse)
    End Sub
    Private Sub tsbMnuRozeslatVse_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuRozeslatVse.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuToExcel_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuToExcel.Click
        tsbToExcel_Click(sender, e)
    End Sub
    Private Sub tsbMnuToExcel_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuToExcel.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuToExcel)
    End Sub
    Private Sub tsbMnuToExcel_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuToExcel.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuTisk_Click(sender As System.Object, e As System.EventArgs) Handles tsbMnuTisk.Click
        tsbTisk_Click(sender, e)
    End Sub
    Private Sub tsbMnuTisk_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbMnuTisk.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuTisk)
    End Sub
    Private Sub tsbMnuTisk_MouseLeave(sender As Object, e As System.EventArgs) Handles tsbMnuTisk.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    '----- methods for ToolStripMenuBtns tooltips
    Private Sub ToolStripMenuBtn_SetToolTip(tsbMnuItem As Windows.Forms.ToolStripMenuItem)
        ' The tooltip is attached to the menu strip control and shown at the form, as a rectangle
        ' rather than a balloon, while the pointer is over the item.
        ToolTip.SetToolTip(Me.ToolStripMenuBtns, tsbMnuItem.ToolTipText)
        ToolTip.IsBalloon = False
        ToolTip.Show(tsbMnuItem.ToolTipText, Me)
    End Sub
    Private Sub ToolStripMenuBtn_ReSetToolTip()
        ' Restores the balloon style and removes every tooltip from this ToolTip component, ready
        ' for the next MouseEnter.
        ToolTip.IsBalloon = True
        ToolTip.RemoveAll()
    End Sub
End Class
