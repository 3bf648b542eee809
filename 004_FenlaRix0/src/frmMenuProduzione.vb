''' <summary>
''' Serves as the shift leader's production menu. On load it fills a header with leader, shift and
''' date, writes the instructions, and starts a timer. On each tick the timer checks the database
''' for workers with fewer than 8 hours in the current shift and shows or hides lblOreIncomplete.
''' Each work button sets the shared tipoLavoro and opens DatiLavoro maximized inside frmMain, then
''' hides the menu. The summary buttons open their forms the same way but leave the menu visible.
''' The poll reads the shared DataInserimento, matCapoturno and idTurnoCorrente.
''' </summary>
Public Class frmMenuProduzione
    ''' <summary>
    ''' Polling timer whose Tick runs AggiornaOperai. Its interval is set and it is started in Load,
    ''' and it is stopped and disposed in FormClosed.
    ''' </summary>
    Private WithEvents tmrCheckOperai As New Timer

    Private Sub frmMenuProduzione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)

        lblIstruzioni.Text = "Da qui è possibile accedere alla schermate di inserimento di:" & vbCrLf
        lblIstruzioni.Text &= "- dati produzione: talco e sterile estratti, utilizzo pale, ore lavoro degli "
        lblIstruzioni.Text &= "operai, materiali ed esplosivo utilizzato" & vbCrLf
        lblIstruzioni.Text &= "- ripiena/ battuti: in questa videata vanno inserite le informazioni sui "
        lblIstruzioni.Text &= "lavori di ripiena (ore lavoro operai, mezzi utilizzati, ecc..." & vbCrLf
        lblIstruzioni.Text &= "- scavo rampe / pulizia vasche: in questa videata si inseriscono i dati "
        lblIstruzioni.Text &= "relativi ai lavori che comportano l'estrazione di materiale sterile ma non sono "
        lblIstruzioni.Text &= "direttamente legati alla produzione sul cantiere" & vbCrLf
        lblIstruzioni.Text &= "- modifica dati presenze: in caso di errori nell'inserimento dei dati presenze "
        lblIstruzioni.Text &= "è possibile tornare indietro e modificare i dati precedentemente inseriti"
        ' 5000 ms gives a check every five seconds. The Shown handler also runs one check at once,
        ' so the label is correct before the first tick.
        tmrCheckOperai.Interval = 5000
        tmrCheckOperai.Start()
    End Sub

    ''' <summary>
    ''' Stopping before disposing prevents a late Tick from touching labels on a closed form.
    ''' </summary>
    Private Sub frmMenuProduzione_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tmrCheckOperai.Stop()
        tmrCheckOperai.Dispose()
    End Sub
    ''' <summary>
    ''' Shows lblOreIncomplete when at least one matching row exists and hides it otherwise. A row
    ''' matches when a worker is present on DataInserimento in the current shift, has an attendance
    ''' state with carica_operaio = 1, is not the shift leader, and has ore_tot below 8. Only
    ''' whether rows exist is used; no row values are read.
    ''' </summary>
    Private Sub AggiornaOperai(sender As Object, e As EventArgs) Handles tmrCheckOperai.Tick
        Dim stringaSQL As String, cn As New Database
        Dim rdOperai As SqlClient.SqlDataReader
        Dim NoOra As Boolean = False
        stringaSQL = "select operaio.matricola, cognome, nome, ore_tot "
        stringaSQL &= "from operaio, presenza, stato_presenza "
        stringaSQL &= "where operaio.matricola = presenza.matricola "
        ' The date comes from RestituisciData and is placed inside single quotes as a SQL literal.
        stringaSQL &= "and " & "data" & " = '" & RestituisciData(DataInserimento, True) & "' and stato_presenza.carica_operaio = 1 "
        ' Doubling quotes keeps the literal intact; for example, a value A'B becomes 'A''B'.
        stringaSQL &= " and operaio.matricola <> '" & Replace(matCapoturno, "'", "''") & "' and stato_presenza.id_stato = presenza.stato"
        ' idTurnoCorrente is appended without quotes, so it is compared as a number.
        stringaSQL &= " and ore_tot < 8 and " & "presenza.turno" & " = " & idTurnoCorrente
        Try
            cn.ApriConnessione()
            rdOperai = cn.LeggiDati(stringaSQL)
            If rdOperai.HasRows Then
                NoOra = True
            Else
                NoOra = False
            End If
            ' The reader is closed before the label update and before the connection is closed.
            rdOperai.Close()
            If NoOra = True Then
                lblOreIncomplete.Visible = True
            Else
                lblOreIncomplete.Visible = False
            End If
            cn.ChiudiConnessione()
        Catch ex As Exception
            cn.ChiudiConnessione()
            lblOreIncomplete.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Opens the attendance form after calling its VerificaBlocchi. Unlike the other buttons, it
    ''' does not set MdiParent.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPersonale.Click
        frmPresenze.VerificaBlocchi()
        frmPresenze.Show()
        frmPresenze.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProduzione.Click
        ' tipoLavoro is set before Show, so the value is already in place when DatiLavoro appears.
        ' ModModifica = False opens it for new entries. The same sequence repeats for RIPIENA,
        ' SCAVO, MANUTENZIONE, BATTUTI and ESPLORAZIONE.
        tipoLavoro = "PRODUZIONE"
        DatiLavoro.MdiParent = frmMain
        DatiLavoro.ModModifica = False
        LogEvento("Inserimento dati produzione. Utente " & NominativoCapoturno)
        DatiLavoro.Show()
        DatiLavoro.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub cmdRipiena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRipiena.Click
        tipoLavoro = "RIPIENA"
        DatiLavoro.MdiParent = frmMain
        DatiLavoro.ModModifica = False
        LogEvento("Inserimento dati ripiena. Utente " & NominativoCapoturno)
        DatiLavoro.Show()
        DatiLavoro.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub cmdScavo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScavo.Click
        ' Follows the same sequence as the other work types but makes no LogEvento call.
        tipoLavoro = "SCAVO"
        DatiLavoro.MdiParent = frmMain
        DatiLavoro.ModModifica = False
        DatiLavoro.Show()
        DatiLavoro.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Opens formRapportino as a child of frmMain and also sets DatiLavoro.ModModifica to False.
    ''' The menu stays visible.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        formRapportino.MdiParent = frmMain
        DatiLavoro.ModModifica = False
        formRapportino.Show()
        formRapportino.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub frmMenuProduzione_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Maximized
        ' When the DemoVersion setting is on, the background turns dark green as a visual marker.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.DarkGreen
        End If
        ' Called directly with Nothing arguments, which the handler never reads, so the warning
        ' label is updated as soon as the form appears.
        AggiornaOperai(Nothing, Nothing)
    End Sub

    Private Sub cmdManutenzione_Click(sender As Object, e As EventArgs) Handles cmdManutenzione.Click
        tipoLavoro = "MANUTENZIONE"
        DatiLavoro.MdiParent = frmMain
        DatiLavoro.ModModifica = False
        LogEvento("Inserimento dati manutenzione. Utente " & NominativoCapoturno)
        DatiLavoro.Show()
        DatiLavoro.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub cmdBattuti_Click(sender As Object, e As EventArgs) Handles cmdBattuti.Click
        tipoLavoro = "BATTUTI"
        DatiLavoro.MdiParent = frmMain
        DatiLavoro.ModModifica = False
        LogEvento("Inserimento dati battuti. Utente " & NominativoCapoturno)
        DatiLavoro.Show()
        DatiLavoro.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub cmdEsplorazione_Click(sender As Object, e As EventArgs) Handles cmdEsplorazione.Click
        tipoLavoro = "ESPLORAZIONE"
        DatiLavoro.MdiParent = frmMain
        DatiLavoro.ModModifica = False
        LogEvento("Inserimento dati esplorazione. Utente " & NominativoCapoturno)
        DatiLavoro.Show()
        DatiLavoro.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    ''' <summary>
    ''' This and the following summary buttons open their form as a maximized child of frmMain and
    ''' leave the menu visible.
    ''' </summary>
    Private Sub cmdIndennita_Click(sender As Object, e As EventArgs) Handles cmdComunicazioniPersonale.Click
        frmMenuInserimentiPersonale.MdiParent = frmMain
        frmMenuInserimentiPersonale.Show()
        frmMenuInserimentiPersonale.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub cmdRiepilogoOperai_Click(sender As Object, e As EventArgs) Handles cmdRiepilogoOperai.Click
        frmRiepilogoOperai.MdiParent = frmMain
        frmRiepilogoOperai.Show()
        frmRiepilogoOperai.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub cmdMetriEsplorazione_Click(sender As Object, e As EventArgs) Handles cmdSondaggi.Click
        frmSondaggi.MdiParent = frmMain
        frmSondaggi.Show()
        frmSondaggi.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub cmdAttivita_Click(sender As Object, e As EventArgs) Handles cmdAttivita.Click
        RiepilogoAttivita.MdiParent = frmMain
        RiepilogoAttivita.Show()
        RiepilogoAttivita.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub cmdModifica_Click(sender As Object, e As EventArgs) Handles cmdModifica.Click
        RiepilogoRapportini.MdiParent = frmMain
        RiepilogoRapportini.Show()
        RiepilogoRapportini.WindowState = FormWindowState.Maximized
    End Sub
End Class
