''' <summary>
''' Collects the zone, site and job for a shift report, then creates or updates that report's row
''' and passes control to the workers' hours form. A zone button stores the zone name in shared
''' state and reloads both combo boxes from the database. Each combo keeps a parallel ArrayList of
''' structures, so a selected index maps back to a database id. The forward button writes the chosen
''' ids and flags into rapportino: it inserts a new row unless ModModifica is set, in which case it
''' updates the existing row. The cancel button deletes the current report and its dependent rows
''' before returning to the production menu.
''' </summary>
Public Class DatiLavoro
    ''' <summary>
    ''' One site row, stored in datiCantieri at the same index as its description in cmbCantieri.
    ''' </summary>
    Private Structure datiCantiere
        Dim id As Integer
        Dim descrizione As String
    End Structure
    ''' <summary>
    ''' One job row; rampa holds the rampe column read for every loaded job.
    ''' </summary>
    Private Structure datiTipoLavoro
        Dim id As Integer
        Dim descrizione As String
        Dim rampa As Boolean
    End Structure
    ''' <summary>
    ''' Parallel to cmbCantieri.Items: the N-th entry is the structure behind the N-th combo item,
    ''' so both are always cleared and filled together.
    ''' </summary>
    Private datiCantieri As New ArrayList
    ''' <summary>
    ''' Parallel to cmbLavori.Items in the same way as datiCantieri.
    ''' </summary>
    Private datiLavori As New ArrayList
    Private log As New PMControls.Logger
    ''' <summary>
    ''' Backing field for ModModifica; when True, cmdAvanti updates the report identified by
    ''' idRapportino instead of inserting a new one.
    ''' </summary>
    Private _modModifica As Boolean

    ''' <summary>
    ''' Every zone button follows the same pattern: set zona, paint itself green and the other four
    ''' grey, enable the site combo and reload both lists. Reloading clears the combos, so the user
    ''' must pick a site and a job again before cmdAvanti accepts the form.
    ''' </summary>
    Private Sub cmdNord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNord.Click
        zona = "NORD"
        cmdNord.BackColor = Color.Green
        cmdSud.BackColor = Color.Gray
        cmdGenerale.BackColor = Color.Gray
        cmdEstensioneSUD.BackColor = Color.Gray
        cmdEstensioneNORD.BackColor = Color.Gray
        cmbCantieri.Enabled = True
        CaricaCantieri()
        CaricaLavori()
    End Sub

    Private Sub cmdSud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSud.Click
        zona = "SUD"
        cmdNord.BackColor = Color.Gray
        cmdSud.BackColor = Color.Green
        cmdGenerale.BackColor = Color.Gray
        cmdEstensioneSUD.BackColor = Color.Gray
        cmdEstensioneNORD.BackColor = Color.Gray
        cmbCantieri.Enabled = True
        CaricaCantieri()
        CaricaLavori()
    End Sub

    Private Sub cmdEstensioneSUD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEstensioneSUD.Click
        zona = "ESTENSIONESUD"
        cmdNord.BackColor = Color.Gray
        cmdSud.BackColor = Color.Gray
        cmdGenerale.BackColor = Color.Gray
        cmdEstensioneSUD.BackColor = Color.Green
        cmdEstensioneNORD.BackColor = Color.Gray
        cmbCantieri.Enabled = True
        CaricaCantieri()
        CaricaLavori()
    End Sub
    Private Sub cmdEstensioneNORD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEstensioneNORD.Click
        zona = "ESTENSIONENORD"
        cmdNord.BackColor = Color.Gray
        cmdSud.BackColor = Color.Gray
        cmdGenerale.BackColor = Color.Gray
        cmdEstensioneSUD.BackColor = Color.Gray
        cmdEstensioneNORD.BackColor = Color.Green
        cmbCantieri.Enabled = True
        CaricaCantieri()
        CaricaLavori()
    End Sub

    Private Sub cmdGenerale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerale.Click
        zona = "GENERALE"
        cmdNord.BackColor = Color.Gray
        cmdSud.BackColor = Color.Gray
        cmdGenerale.BackColor = Color.Green
        cmdEstensioneSUD.BackColor = Color.Gray
        cmdEstensioneNORD.BackColor = Color.Gray
        cmbCantieri.Enabled = True
        CaricaCantieri()
        CaricaLavori()
    End Sub
    ''' <summary>
    ''' Fills the site combo with the active sites of the current zone, ordered by posizione. If
    ''' zona matches none of the five names, no code is appended, the query fails in the database,
    ''' the error is logged and the combo stays empty.
    ''' </summary>
    Private Sub CaricaCantieri()
        ' Carica l'elenco delle cantieri, caricando i campi descrizione e id per ogni cantiere
        Dim sql, condizione As String
        Dim dati As SqlClient.SqlDataReader
        Dim db As New Database
        Dim x As Integer = 0

        cmbCantieri.Items.Clear()
        datiCantieri.Clear()

        sql = "select id, nome from cantiere "
        sql = sql & "where zona = "
        ' Maps the zone name to its numeric code (NORD 0, SUD 1, GENERALE 2, ESTENSIONESUD 3,
        ' ESTENSIONENORD 4). For example, SUD yields "select id, nome from cantiere where zona = 1
        ' and attivo = 1 order by posizione".
        Select Case zona
            Case "NORD"
                sql = sql & "0 "
            Case "SUD"
                sql = sql & "1 "
            Case "GENERALE"
                sql = sql & "2 "
            Case "ESTENSIONESUD"
                sql = sql & "3 "
            Case "ESTENSIONENORD"
                sql = sql & "4 "
        End Select
        sql = sql & "and attivo = 1 "
        sql = sql & "order by posizione"
        Try
            db.ApriConnessione()
            dati = db.LeggiDati(sql)

            Do While dati.Read
                Dim cantiere As datiCantiere
                cantiere.id = dati("id")
                cantiere.descrizione = dati("nome")
                ' x always equals the number of rows already stored, so Insert appends at the end
                ' and keeps the list index equal to the combo index.
                datiCantieri.Insert(x, cantiere)
                cmbCantieri.Items.Add(cantiere.descrizione)
                x = x + 1
            Loop
            dati.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("DatiLavoro", "CaricaCantieri", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the active jobs of the current zone, further filtered on the flag column that matches
    ''' tipoLavoro. An unrecognised tipoLavoro adds no filter, so all active jobs of the zone are
    ''' listed.
    ''' </summary>
    Private Sub CaricaLavori()
        Dim sql, condizione As String
        Dim dati As SqlClient.SqlDataReader
        Dim db As New Database
        Dim x As Integer

        cmbLavori.Items.Clear()
        datiLavori.Clear()

        sql = "select id, descrizione, rampe from lavoro "
        sql = sql & "where zona = "
        Select Case zona
            Case "NORD"
                sql = sql & "0 "
            Case "SUD"
                sql = sql & "1 "
            Case "GENERALE"
                sql = sql & "2 "
            Case "ESTENSIONESUD"
                sql = sql & "3 "
            Case "ESTENSIONENORD"
                sql = sql & "4 "
        End Select

        sql = sql & "and attivo = 1 "
        ' For example, SCAVO filters on rampe = 1, so every job loaded for SCAVO has rampa True.
        Select Case tipoLavoro
            Case "PRODUZIONE"
                sql = sql & "and coltivazione = 1 "
            Case "RIPIENA"
                sql = sql & "and ripiena = 1 "
            Case "SCAVO"
                sql = sql & "and rampe = 1 "
            Case "ESPLORAZIONE"
                sql = sql & "and esplorazione = 1 "
            Case "BATTUTI"
                sql = sql & "and battuti = 1 "
            Case "MANUTENZIONE"
                sql = sql & "and manutenzione = 1 "
        End Select
        sql = sql & "order by posizione"
        x = 0
        Try
            db.ApriConnessione()
            dati = db.LeggiDati(sql)

            Do While dati.Read
                Dim lavoro As datiTipoLavoro
                lavoro.id = dati("id")
                lavoro.descrizione = dati("descrizione")
                lavoro.rampa = dati("rampe")
                datiLavori.Insert(x, lavoro)
                cmbLavori.Items.Add(lavoro.descrizione)
                x = x + 1
            Loop
            dati.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("DatiLavoro", "CaricaLavori", ex.Message)
        End Try
        ' Runs after the Try, so the job combo becomes usable even when loading failed and it is
        ' empty.
        cmbLavori.Enabled = True
    End Sub

    Private Sub DatiLavoro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)
        idRapportino = -1 ' no report until CONFERMA, so ANNULLA INSERIMENTO before it deletes nothing
    End Sub

    ''' <summary>
    ''' The three buttons act as a radio group. sottoTalco and sottoCemento are never both True, and
    ''' cmdAltro clears both; cmdAvanti writes them to sotto_talco and sotto_cemento.
    ''' </summary>
    Private Sub cmdSottoTalco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSottoTalco.Click
        sottoCemento = False
        sottoTalco = True
        cmdSottoTalco.BackColor = Color.Green
        cmdSottoCemento.BackColor = Color.Gray
        cmdAltro.BackColor = Color.Gray
    End Sub

    Private Sub cmdSottoCemento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSottoCemento.Click
        sottoCemento = True
        sottoTalco = False
        cmdSottoTalco.BackColor = Color.Gray
        cmdSottoCemento.BackColor = Color.Green
        cmdAltro.BackColor = Color.Gray
    End Sub

    Private Sub cmdAltro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAltro.Click
        sottoCemento = False
        sottoTalco = False
        cmdSottoTalco.BackColor = Color.Gray
        cmdSottoCemento.BackColor = Color.Gray
        cmdAltro.BackColor = Color.Green
    End Sub

    Private Sub cmbCantieri_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCantieri.SelectedIndexChanged
        ' The index is -1 when a zone change has just cleared the items; exiting keeps the
        ' previous idCantiere, but cmdAvanti refuses to continue while nothing is selected.
        If cmbCantieri.SelectedIndex = -1 Then Exit Sub
        ' The lookup is valid because datiCantieri and the combo items share indexes.
        Dim cantiere As datiCantiere = datiCantieri(cmbCantieri.SelectedIndex)

        descrizioneCantiere = cantiere.descrizione
        idCantiere = cantiere.id

    End Sub

    ''' <summary>
    ''' Same mapping as for sites: copies the job's id and description into the shared variables
    ''' used by cmdAvanti.
    ''' </summary>
    Private Sub cmbLavori_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLavori.SelectedIndexChanged
        If cmbLavori.SelectedIndex = -1 Then Exit Sub
        Dim lavoro As datiTipoLavoro = datiLavori(cmbLavori.SelectedIndex)

        descrizioneLavoro = lavoro.descrizione
        idLavoro = lavoro.id
    End Sub
    Public Property ModModifica() As Boolean
        Get
            Return _modModifica
        End Get
        Set(ByVal value As Boolean)
            _modModifica = value
        End Set
    End Property

    ''' <summary>
    ''' Validates both selections, then builds either an insert or an update for rapportino and runs
    ''' it in the Try block below.
    ''' </summary>
    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        ' Procede al caricamento del rapportino
        Dim sql As String
        Dim dati As SqlClient.SqlDataReader
        Dim db As New Database

        If cmbCantieri.SelectedIndex = -1 Then
            MsgBox("Selezionare il cantiere!", MsgBoxStyle.Exclamation, "Dati incompleti")
        ElseIf cmbLavori.SelectedIndex = -1 Then
            MsgBox("Selezionare il lavoro!", MsgBoxStyle.Exclamation, "Dati incompleti")
        Else
            If _modModifica = False Then

                'determino il coefficiente di blocco/garanzia attivo per la data selezionata
                CaricaCoefficiente()

                'determino l'ID per il nuovo rapportino
                sql = "select max(id) from rapportino"
                ' The new id is max(id) + 1; for example, a maximum of 41 gives 42. On an empty
                ' table max returns NULL, the addition throws, and the Catch sets 1. Any other
                ' read failure also ends in 1.
                Try
                    db.ApriConnessione()
                    dati = db.LeggiDati(sql)
                    dati.Read()
                    idRapportino = dati(0) + 1
                    dati.Close()
                    db.ChiudiConnessione()
                Catch ex As Exception
                    idRapportino = 1
                    db.ChiudiConnessione()
                End Try

                'inserisco il rapportino vuoto
                sql = "insert into rapportino (id, data, settimana, turno, capoturno, cantiere, lavoro, coefficiente, ore_tot, sotto_talco, sotto_cemento, dettaglio_turno, sabato, conteggia_sterile, metri_avanzamento) "
                ' Values follow the column list: id, date, week number, shift, foreman (single
                ' quotes doubled), site, job, coefficient, ore_tot 0, the two flags, shift
                ' details, the Saturday flag, conteggia_sterile, and metri_avanzamento 0.
                sql = sql & "values (" & idRapportino
                sql = sql & ", '" & RestituisciData(DataInserimento, True)
                ' Weeks start on Monday, and week 1 is the first week with at least four days in
                ' the new year.
                sql = sql & "', " & DatePart(DateInterval.WeekOfYear, DataInserimento, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
                sql = sql & ", " & idTurnoCorrente
                sql = sql & ", '" & Replace(matCapoturno, "'", "''")
                sql = sql & "', " & idCantiere
                sql = sql & ", " & idLavoro
                sql = sql & ", " & coefficienteBG
                sql = sql & ", 0"
                If sottoTalco Then
                    sql = sql & ", 1"
                Else
                    sql = sql & ", 0"
                End If
                If sottoCemento Then
                    sql = sql & ", 1"
                Else
                    sql = sql & ", 0"
                End If
                sql = sql & ", '" & Replace(dettagliTurno, "'", "''")
                ' With Sunday as the first day, Weekday returns 7 for Saturday, so sabato is 1
                ' only for Saturday dates. This fragment also closes the quote opened for
                ' dettaglio_turno.
                If Weekday(DataInserimento, FirstDayOfWeek.Sunday) = 7 Then
                    sql = sql & "', 1"
                Else
                    sql = sql & "', 0"
                End If
                ' Reports of type SCAVO get conteggia_sterile 0 and all others get 1.
                If tipoLavoro = "SCAVO" Then
                    sql = sql & ", 0, 0)"
                Else
                    sql = sql & ", 1, 0)"
                End If
            Else
                ' aggiorna il rapportino
                sql = "update rapportino set data = '" & RestituisciData(DataInserimento, True) & "', settimana = " & DatePart(DateInterval.WeekOfYear, DataInserimento, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays) & ", turno = " & idTurnoCorrente & ", capoturno = '" & Replace(matCapoturno, "'", "''") & "', cantiere = " & idCantiere & ", lavoro = " & idLavoro & ", coefficiente = " & coefficienteBG
                If sottoTalco Then
                    sql = sql & ", sotto_talco =  1"
                Else
                    sql = sql & ", sotto_talco =  0"
                End If
                If sottoCemento Then
                    sql = sql & ", sotto_cemento = 1"
                Else
                    sql = sql & ", sotto_cemento = 0"
                End If
                ' The closing quote for dettaglio_turno is emitted by the sabato fragment that
                ' follows.
                sql = sql & ", dettaglio_turno = '" & Replace(dettagliTurno, "'", "''")
                If Weekday(DataInserimento, FirstDayOfWeek.Sunday) = 7 Then
                    sql = sql & "', sabato = 1"
                Else
                    sql = sql & "', sabato = 0"
                End If
                If tipoLavoro = "SCAVO" Then
                    sql = sql & ", conteggia_sterile = 0"
                Else
                    sql = sql & ", conteggia_sterile = 1"
                End If
                sql = sql & " where id = " & idRapportino
            End If
            ' The same execution path serves both insert and update. On success, the next form is
            ' attached to frmMain, refreshed and maximised, and this form is only hidden, so its
            ' selections survive. On error the message is only logged and the form stays open.
            Try
                db.EseguiSql(sql)
                descrizioneCantiere = cmbCantieri.Text
                descrizioneLavoro = cmbLavori.Text
                frmOreOperai.MdiParent = frmMain
                frmOreOperai.RefreshOperai()
                frmOreOperai.RefreshTitolo()
                frmOreOperai.Show()
                frmOreOperai.WindowState = FormWindowState.Maximized
                Me.Hide()
            Catch ex As Exception
                log.LogErrore("DatiLavoro", "cmdAvanti_Click", "Errore inserimento dati rapportino: " & ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Child tables are cleared before the rapportino row itself. No Try surrounds these calls, so
    ''' an exception from EseguiSql leaves the handler before the later deletes and before the menu
    ''' is shown.
    ''' </summary>
    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Dim db As New Database
        Dim sql As String

        ' elimina il rapportino appena creato, tutti i dati associati ad esso, passa al menu principale e chiude la form
        If idRapportino <> -1 Then
            ' operai
            sql = "delete from cdc_operai where rapportino = " & idRapportino
            db.EseguiSql(sql)
            ' estrazione
            sql = "delete from estrazione where rapportino = " & idRapportino
            db.EseguiSql(sql)
            ' ripiena
            sql = "delete from ripiena where rapportino = " & idRapportino
            db.EseguiSql(sql)
            ' esplosivo
            sql = "delete from utilizzo_esplosivo where rapportino = " & idRapportino
            db.EseguiSql(sql)
            ' materiali
            sql = "delete from utilizzo_materiale where rapportino = " & idRapportino
            db.EseguiSql(sql)
            ' macchine
            sql = "delete from utilizzo_macchine where rapportino = " & idRapportino
            db.EseguiSql(sql)
            ' rapportino
            sql = "delete from rapportino where id = " & idRapportino
            db.EseguiSql(sql)
        End If
        ' Unlike cmdAvanti, which only hides this form, cancelling closes it after showing the
        ' production menu.
        frmMenuProduzione.Show()
        frmMenuProduzione.WindowState = FormWindowState.Maximized
        Me.Close()
    End Sub

    Private Sub DatiLavoro_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Maximized
        ' When the DemoVersion setting is on, the background turns dark green.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.DarkGreen
        End If
    End Sub

End Class
