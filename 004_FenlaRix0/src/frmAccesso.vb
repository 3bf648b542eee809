''' <summary>
''' Login form for a shift leader: the leader picks a name from the list, types a password, and
''' chooses a shift and a date. The lists of leaders and shifts are filled at load, and each one is
''' backed by an ArrayList whose positions match the list control's items. On confirm, the password
''' and shift checks run first. VerificaBlocco then claims the day-and-shift lock, and
''' PresenzaCapoturno updates the leader's shift and records the leader's presence. The form stores
''' the leader, shift and date in shared variables and then opens frmSelezioneOperai.
''' </summary>
Public Class frmAccesso
    Private Structure datiUtente
        Dim matricola As String
        Dim nominativo As String
        Dim password As String
    End Structure
    Private Structure datiTurno
        Dim id As Integer
        Dim descrizione As String
    End Structure

    ''' <summary>
    ''' Element k of datiUtenti matches item k of lstUtenti, and element k of datiTurni matches item
    ''' k of cmbTurno, so lookups use SelectedIndex directly. Inserting at a counter i that starts
    ''' at 0 appends, which keeps this alignment.
    ''' </summary>
    Dim datiUtenti As New ArrayList
    Dim datiTurni As New ArrayList
    Dim log As New PMControls.Logger
    ''' <summary>
    ''' Reads only active, visible shift leaders who have insert permission, sorted by surname and
    ''' then name. On an error the message is logged and the list keeps whatever rows were read
    ''' before the failure.
    ''' </summary>
    Private Sub CaricaUtenti()
        Dim db As New Database
        Dim sql As String
        sql = "select matricola, cognome, nome, password from operaio, permessi " & _
            "where operaio.matricola = permessi.capoturno and operaio.capoturno = 1 " & _
            "and attivo = 1 and matricola <> '-1' and visibile_capiturno = 1 " & _
            "and permessi.inserimento = 1 " & _
            "order by cognome, nome"
        Dim dr As SqlClient.SqlDataReader
        Dim i As Integer = 0
        Try
            db.ApriConnessione()
            dr = db.LeggiDati(sql)
            While dr.Read
                Dim du As datiUtente
                du.matricola = dr("matricola")
                du.nominativo = dr("cognome") & " " & dr("nome")
                ' The password column holds the stored hash that VerificaPassword compares against
                ' the MD5 of the typed text.
                du.password = dr("password")
                lstUtenti.Items.Add(du.nominativo)
                datiUtenti.Insert(i, du)
                i += 1
            End While

            dr.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("frmAccesso", "CaricaUtenti", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The query has no ORDER BY, so the combo shows active, visible shifts in the order the
    ''' database returns them.
    ''' </summary>
    Private Sub CaricaTurni()
        Dim db As New Database
        Dim sql As String
        sql = "select id, nome from turno " & _
            "where attivo = 1 and visibile_capiturno = 1"

        Dim dr As SqlClient.SqlDataReader
        Dim i As Integer = 0
        Try
            db.ApriConnessione()
            dr = db.LeggiDati(sql)
            While dr.Read
                Dim dt As datiTurno
                dt.id = dr("id")
                dt.descrizione = dr("nome")
                cmbTurno.Items.Add(dt.descrizione)
                datiTurni.Insert(i, dt)
                i += 1
            End While

            dr.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("frmAccesso", "CaricaTurni", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Requires a selected user, because datiUtenti is indexed with lstUtenti.SelectedIndex. On a
    ''' wrong password the function shows a message and reaches End Function without a Return, so it
    ''' yields False, the Boolean default.
    ''' </summary>
    Private Function VerificaPassword() As Boolean
        Dim md5 As New PMControls.MD5
        If (txtPassword.Text <> "") Then
            Dim du As datiUtente = datiUtenti(lstUtenti.SelectedIndex)
            If (du.password = md5.md5Hash(txtPassword.Text)) Then
                LogEvento("Accesso effettuato, utente: " & du.nominativo)
                Return True
            Else
                MsgBox("Password errata", MsgBoxStyle.Exclamation, "Accesso non consentito")
            End If
        Else
            MsgBox("Inserire la password", MsgBoxStyle.Exclamation, "Dati incompleti")
            Return False
        End If

    End Function
    Private Function VerificaTurno() As Boolean
        If (cmbTurno.SelectedIndex = -1) Then
            MsgBox("Selezionare il turno", MsgBoxStyle.Exclamation, "Dati incompleti")
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub frmAccesso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Hours 0 to 6 count as the previous day. For example, 06:30 gives yesterday's date, while
        ' 07:00 gives today's.
        If (DateAndTime.Hour(Now()) > 6) Then
            DataInserimento = Now()
        Else
            DataInserimento = DateAdd(DateInterval.Day, -1, Now())
        End If

        lblInfo.Text = "Software sviluppato da:" & vbNewLine
        lblInfo.Text += "Officina Gestionale S.r.l." & vbNewLine & vbNewLine
        lblInfo.Text += "Ultimo aggiornamento: " & "13/07/2016"
        selData.Value = DataInserimento
        CaricaUtenti()
        CaricaTurni()


    End Sub
    ''' <summary>
    ''' Stores the chosen leader's name and matricola in shared variables, and PresenzaCapoturno
    ''' later reads the matricola.
    ''' </summary>
    Private Sub lstUtenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstUtenti.SelectedIndexChanged
        grdAccedi.Visible = True
        If (lstUtenti.SelectedIndex > -1) Then
            Dim du As datiUtente = datiUtenti(lstUtenti.SelectedIndex)
            lblUtente.Text = du.nominativo
            NominativoCapoturno = du.nominativo
            matCapoturno = du.matricola
        End If

    End Sub
    ''' <summary>
    ''' Needs idTurnoCorrente and matCapoturno to be set first, which cmdConferma_Click does. The
    ''' steps are: update the operaio's current shift, stop if a presence row for the selected date
    ''' already exists, otherwise insert one.
    ''' </summary>
    Private Sub PresenzaCapoturno()
        Dim sql As String
        Dim db As New Database

        sql = "update operaio set turno = " & idTurnoCorrente
        ' Doubling single quotes keeps the matricola inside the SQL string literal.
        sql = sql & " where matricola = '" & Replace(matCapoturno, "'", "''") & "'"
        Try
            db.EseguiSql(sql)
        Catch ex As Exception
            log.LogErrore("frmAccesso", "PresenzaCapoturno", "Errore aggiornamento db")
        End Try

        sql = "select count(*) from presenza where matricola = '" & Replace(matCapoturno, "'", "''")
        sql = sql & "' and data = '" & RestituisciData(selData.Value, True) & "'"
        Dim dr As SqlClient.SqlDataReader
        Try
            db.ApriConnessione()
            dr = db.LeggiDati(sql)
            dr.Read()
            ' A count above zero means presence is already recorded for that date, so no duplicate
            ' row is inserted.
            If (dr(0) > 0) Then
                dr.Close()
                db.ChiudiConnessione()
                Exit Sub
            End If
            dr.Close()
            db.ChiudiConnessione()

        Catch ex As Exception
            If (dr IsNot Nothing AndAlso Not dr.IsClosed) Then dr.Close()
            db.ChiudiConnessione()
            log.LogErrore("frmAccesso", "PresenzaCapoturno", ex.Message)
        End Try

        Dim id As Integer
        sql = "select max (id) from presenza"
        Try
            db.ApriConnessione()
            dr = db.LeggiDati(sql)
            dr.Read()
            ' The next id is the current maximum plus one. If reading it fails, the Catch falls
            ' back to id 1.
            id = dr(0) + 1
            dr.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            id = 1
        End Try

        sql = "insert into presenza (id, data, settimana, matricola, stato, turno, ore_tot, sabato) "
        sql = sql & "values (" & id
        sql = sql & ", '" & RestituisciData(selData.Value, True)
        ' Weeks start on Monday, and week 1 is the first week with at least four days in the new
        ' year.
        sql = sql & "', " & DatePart(DateInterval.WeekOfYear, selData.Value, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
        sql = sql & ", '" & Replace(matCapoturno, "'", "''")
        sql = sql & "', 0, " & idTurnoCorrente
        ' A new presence row starts with stato 0 and ore_tot 8.
        sql = sql & ", 8"
        ' With Sunday as the first day, Weekday returns 7 for Saturday, so sabato is 1 only on
        ' Saturdays.
        If (Weekday(selData.Value, FirstDayOfWeek.Sunday) = 7) Then sql = sql & ", 1)" Else sql = sql & ", 0)"
        Try
            db.EseguiSql(sql)
        Catch ex As Exception
            log.LogErrore("frmAccesso", "PresenzaCapoturno", "Errore aggiornamento db")
        End Try
    End Sub
    ''' <summary>
    ''' Allows one lock row per day and shift. If none exists, the function inserts one for the
    ''' current leader and returns True. If the lock belongs to the same leader it returns True, so
    ''' that leader can enter again. If it belongs to someone else it shows who holds it and returns
    ''' False. It also copies the picker date into DataInserimento.
    ''' </summary>
    Private Function VerificaBlocco() As Boolean
        Dim sql As String
        Dim db As New Database
        Dim dr As SqlClient.SqlDataReader
        Dim dt As datiTurno
        Dim du As datiUtente
        Dim flagBlocco As Boolean = False
        DataInserimento = selData.Value
        dt = datiTurni(cmbTurno.SelectedIndex)
        du = datiUtenti(lstUtenti.SelectedIndex)

        sql = "select matricola, cognome, nome "
        sql = sql & "from BloccoInserimento, operaio "
        sql = sql & "where BloccoInserimento.capoturno = operaio.matricola "
        sql = sql & "and giorno = '" & RestituisciData(selData.Value, True)
        sql = sql & "' and BloccoInserimento.turno = " & dt.id

        db.ApriConnessione()
        dr = db.LeggiDati(sql)
        ' A missing reader or a reader with no rows means the day and shift are not locked yet.
        If (dr Is Nothing = True OrElse dr.HasRows = False) Then
            db.ChiudiConnessione()
            sql = "insert into BloccoInserimento values ('" & RestituisciData(selData.Value, False)
            sql = sql & "', " & dt.id
            sql = sql & ", '" & Replace(du.matricola, "'", "''") & "')"
            db.EseguiSql(sql)

            Return True
        End If
        dr.Read()
        ' Only the first matching lock row is read and compared.
        If (dr("matricola") <> du.matricola) Then
            MsgBox("L'inserimento per il turno selezionato e il giorno selezionato è già stato effettuato da " & dr("cognome") & " " & dr("nome"), MsgBoxStyle.Information, "Inserimento bloccato")
            db.ChiudiConnessione()
            Return False
        End If
        db.ChiudiConnessione()
        Return True
    End Function
    Private Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        ' VB's And evaluates both checks, so both warning messages can appear together.
        ' VerificaBlocco runs only after both pass, because it indexes both lists with their
        ' SelectedIndex.
        If (VerificaPassword() And VerificaTurno()) Then
            If (VerificaBlocco()) Then

                Dim turno As datiTurno = datiTurni(cmbTurno.SelectedIndex)
                ' The shared shift and date must be set here, before PresenzaCapoturno, which
                ' writes idTurnoCorrente to the database.
                idTurnoCorrente = turno.id
                nomeTurno = turno.descrizione
                dettagliTurno = cmbDettaglio.Text
                DataInserimento = selData.Value

                PresenzaCapoturno()
                ' The next form opens as a child of frmMain, and this form then closes.
                frmSelezioneOperai.MdiParent = frmMain
                frmSelezioneOperai.Show()
                Me.Close()
            End If
        End If


    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("www.esempiosoftware.example")
    End Sub

    Private Sub frmAccesso_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Me.WindowState = FormWindowState.Maximized
    End Sub
End Class
