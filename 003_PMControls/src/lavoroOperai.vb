' A per-worker row control for one day's report shows a worker's number and name and offers hour
' choices, plus noise-level choices outside workshop mode. It saves, updates or deletes that
' worker's hours. controlloOfficina picks the storage path. The workshop path goes through the
' MireRen.OreOperaiOfficina object. The other path writes cdc_operai with SQL and then recomputes
' the day's total in presenza through AggiornaOreOperaio. An idRecord of -1 marks a row not yet
' stored, so SalvaDati inserts it, while any other value makes it update. A successful delete
' raises ControlloEliminato for the code holding the control.
Imports VB = Microsoft.VisualBasic
Public Class lavoroOperai
    Dim data As Date
    Dim idRapportino As Integer
    Dim idRecord As Integer
    ''' <summary>
    ''' Set by CalcolaOreDisponibili as maxOre minus the hours already recorded for this worker and
    ''' date, and used as the top of the hour list.
    ''' </summary>
    Dim oreDisponibili As Double
    ''' <summary>
    ''' Defaults to 8 and is forced to 12 in workshop mode.
    ''' </summary>
    Dim maxOre As Double
    Private log As New Logger
    Private inc As Double
    ''' <summary>
    ''' When True, saving and deleting go to workshop storage and the noise choice is hidden.
    ''' </summary>
    Private controlloOfficina As Boolean
    ''' <summary>
    ''' The workshop helpers return nothing, so they report failure here. SalvaDati clears the flag
    ''' before calling them and reads it right after.
    ''' </summary>
    Private erroreOfficina As Boolean

    Dim datiOreOperaiOfficina As New MireRen.OreOperaiOfficina
    Public Event ControlloEliminato(sender As lavoroOperai, matricola As String)
    Public Function RestituisciOre() As Double
        ' Empty text counts as zero hours.
        If cmbOre.Text.Length = 0 Then
            Return 0
        Else
            Return ConvertiAVirgola(cmbOre.Text)
        End If
    End Function

    ''' <summary>
    ''' Aggiorna le ore totali foglio presenza
    ''' </summary>
    Private Sub AggiornaOreOperaio()
        Dim sql As String
        Dim db As New Database
        ' The sum covers every cdc_operai row for this worker and date, so this must run after the
        ' row change is written. With no rows the sum is NULL, reading it as Double throws, and
        ' the catch uses 0.
        sql = "select sum(ore) from cdc_operai where matricola = '" & lblMatricola.Text.Replace("'", "''")
        sql &= "' and data = '" & RestituisciData(data, True)
        sql &= "'"

        db.ApriConnessione()
        Dim risultato As SqlClient.SqlDataReader = db.LeggiDati(sql)
        Dim oreTotali As Double
        Try
            risultato.Read()
            oreTotali = risultato.Item(0)
            risultato.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            oreTotali = 0
            db.ChiudiConnessione()
        End Try

        ' The total is written even when the read failed, in which case it is 0.
        sql = "update presenza set ore_tot = " & ConvertiAPunto(oreTotali)
        sql &= " where matricola = '" & lblMatricola.Text.Replace("'", "''")
        sql &= "' and data = '" & RestituisciData(data, True)
        sql &= "'"
        Try
            db.EseguiSql(sql)
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "AggiornaOreOperaio", ex.Message)
        End Try
    End Sub

    Public Sub CalcolaOreDisponibili()
        Dim sql As String
        Dim db As New Database
        sql = "select sum(ore) from cdc_operai where matricola = '" & lblMatricola.Text.Replace("'", "''")
        sql &= "' and data = '" & RestituisciData(data, True)
        sql &= "'"
        db.ApriConnessione()
        Dim risultato As SqlClient.SqlDataReader = db.LeggiDati(sql)
        Try
            risultato.Read()
            ' With no rows yet, subtracting the NULL sum throws, and the catch falls back to the
            ' full maxOre.
            oreDisponibili = (maxOre - risultato.Item(0))
            risultato.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "CalcolaOreDisponibili", "Errore caricamento da db. " & ex.Message)
            oreDisponibili = maxOre
            db.ChiudiConnessione()
        End Try

        'carica le ore disponibili nella combo
        Dim oreIncrociate As Object = 0
        cmbOre.Items.Clear()
        ' Do...Loop While always adds "0", even when the hours available are negative. Example:
        ' maxOre 8 with 6.5 recorded gives 1.5, so the list is 0, 0.5, 1, 1.5.
        Do
            cmbOre.Items.Add(ConvertiAPunto(oreIncrociate))
            oreIncrociate += 0.5
        Loop While (oreIncrociate <= oreDisponibili)
        cmbOre.SelectedIndex = 0
    End Sub

    Public Sub New(matricola As String, cognome As String, nome As String, giorno As Date, rapportino As Integer, Optional massimoOre As Double = 8, Optional officina As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        idRecord = -1
        lblMatricola.Text = matricola
        lblNominativo.Text = cognome & " " & nome
        data = giorno
        idRapportino = rapportino
        maxOre = massimoOre
        inc = 0
        cmbOre.Items.Clear()
        cmbOre.Items.Add("0")
        cmbOre.SelectedIndex = 0
        cmbRumore.SelectedIndex = 0

        If officina = True Then
            Label3.Visible = False
            cmbRumore.Visible = False
            maxOre = 12
        End If
        ' The list is "0" plus half-hour steps up to maxOre. For 8 that is 17 entries, and in
        ' workshop mode (12) it is 25.
        While inc < maxOre
            inc += 0.5
            cmbOre.Items.Add(ConvertiAPunto(inc))
        End While

        controlloOfficina = officina
    End Sub

    Public Sub New(dettagliOfficina As MireRen.OreOperaiOfficina.recordOreOperaiOfficina)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        data = dettagliOfficina.data
        ' Taking the stored id makes SalvaDati update rather than insert. The hours go into the
        ' combo text instead of being picked from a list.
        idRecord = dettagliOfficina.id
        lblMatricola.Text = dettagliOfficina.matricola
        lblNominativo.Text = dettagliOfficina.nominativo
        cmbOre.Text = dettagliOfficina.ore
        cmbRumore.Visible = False
        Label3.Visible = False
        controlloOfficina = True
    End Sub


    Public Sub New(id As Integer, giorno As Date)
        Dim sql As String
        Dim db As New Database

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        data = giorno
        idRecord = id
        ' The row is joined to operaio for the name. controlloOfficina stays False, so saves go to
        ' cdc_operai. On failure the error is logged and the labels keep their designer values.
        sql = "select cdc_operai.matricola, cognome, nome, ore, db "
        sql &= "from cdc_operai, operaio "
        sql &= "where cdc_operai.matricola = operaio.matricola "
        sql &= "and cdc_operai.id = " & idRecord
        Try
            db.ApriConnessione()
            Dim risultato As SqlClient.SqlDataReader = db.LeggiDati(sql)
            risultato.Read()
            idRecord = id
            lblMatricola.Text = risultato.Item("matricola")
            lblNominativo.Text = risultato.Item("cognome") & " " & risultato.Item("nome")
            cmbOre.SelectedItem = ConvertiAPunto(risultato.Item("ore"))
            cmbRumore.SelectedItem = ConvertiAPunto(risultato.Item("db"))
            risultato.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("lavoroOperai", "Creazione in base all'id", ex.Message)
        End Try
    End Sub

    Private Sub InserisciDatiOfficina()
        Dim dettagli As New MireRen.OreOperaiOfficina.recordOreOperaiOfficina
        Try
            'Se le ore sono zero non registra nulla 
            If RestituisciOre() = 0.0 Then Exit Sub

            ' The new record's id is taken from getMaxId.
            idRecord = datiOreOperaiOfficina.getMaxId

            dettagli.id = idRecord
            dettagli.intervento = idRapportino
            dettagli.data = data
            dettagli.matricola = lblMatricola.Text
            dettagli.ore = RestituisciOre()
            datiOreOperaiOfficina.InserisciOreOperaiOfficina(dettagli)
        Catch ex As Exception
            ' Resetting to -1 makes the next save try an insert again.
            idRecord = -1
            erroreOfficina = True
            MsgBox("Errore salvataggio ore operai! " & ex.Message, MsgBoxStyle.Critical, "Errore")
            log.LogErrore("lavoroOperai", "InserisciDatiOfficina", "Errore salvataggio ore operai! " & ex.Message)
        End Try

    End Sub

    Private Sub AggiornaDatiOfficina()
        Dim dettagli As MireRen.OreOperaiOfficina.recordOreOperaiOfficina
        Try
            'Se le ore sono zero non registra nulla 
            If RestituisciOre() = 0.0 Then Exit Sub
            ' Only the id and the hours are sent for the change.
            dettagli.id = idRecord
            dettagli.ore = RestituisciOre()
            datiOreOperaiOfficina.ModificaOreOperaiOfficina(dettagli)
        Catch ex As Exception
            erroreOfficina = True
            MsgBox("Errore salvataggio ore operai! " & ex.Message, MsgBoxStyle.Critical, "Errore")
            log.LogErrore("lavoroOperai", "InserisciDatiOfficina", "Errore salvataggio ore operai! " & ex.Message)
        End Try

    End Sub


    Private Function InserisciDati() As Integer
        'restituisce l'id del record
        Dim sql As String
        Dim db As New Database
        ' The new id is max(id) + 1. On an empty table max is NULL, the addition throws and the id
        ' becomes 1. The connection is closed after the Try either way.
        sql = "select max(id) from cdc_operai"
        Try
            db.ApriConnessione()
            Dim risultato As SqlClient.SqlDataReader = db.LeggiDati(sql)
            risultato.Read()
            idRecord = risultato.Item(0) + 1
            risultato.Close()
        Catch ex As Exception
            idRecord = 1
        End Try
        db.ChiudiConnessione()
        sql = "insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) "
        sql &= "values (" & idRecord
        sql &= ", '" & RestituisciData(data, True)
        ' The week number counts Monday as the first day, and week 1 is the first week holding at
        ' least four days of the new year.
        sql &= "', " & DatePart(DateInterval.WeekOfYear, data, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
        sql &= ", '" & lblMatricola.Text.Replace("'", "''")
        sql &= "', " & idRapportino
        ' Both combo texts go into the statement unquoted, so they must be numeric literals SQL
        ' accepts.
        sql &= ", " & cmbOre.Text
        sql &= ", " & cmbRumore.Text & ")"
        Try
            'Dati principali
            db.EseguiSql(sql)
            AggiornaOreOperaio()
            Return idRecord
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "InserimentoDati", "Errore esecuzione sql")
            ' Failure leaves idRecord at -1, so a later save inserts again instead of updating.
            idRecord = -1
            Return -1
        End Try
    End Function

    Private Function AggiornaDati() As Integer
        Dim sql As String
        Dim db As New Database
        sql = "update cdc_operai "
        sql &= "set ore = " & cmbOre.Text
        sql &= ", db = " & cmbRumore.Text
        sql &= " where id = " & idRecord
        Try
            ' On failure idRecord is kept, so a retry updates the same row.
            db.EseguiSql(sql)
            AggiornaOreOperaio()
            Return idRecord
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "AggiornaDati", "Errore esecuzione sql")
            Return -1
        End Try
    End Function

    Public Function SalvaDati() As Integer
        'Restituisce l'id del record. Se c'e' errore restituisce -1 
        'Se la scelta è nulla restituisce -2
        If controlloOfficina = True Then
            ' Workshop mode accepts the "0" entry. In that case an insert writes nothing and the
            ' method returns 0, while an update leaves the stored hours unchanged.
            If cmbOre.SelectedIndex = -1 Then
                Return -2
            Else
                erroreOfficina = False
                If idRecord = -1 Then 'inserimento
                    InserisciDatiOfficina()
                Else 'aggiornamento
                    AggiornaDatiOfficina()
                End If
                If erroreOfficina Then Return -1
                ' Zero hours write nothing, and that is no error.
                If idRecord = -1 Then Return 0
                Return idRecord
            End If

        Else
            ' Index 0 is the "0" entry in the lists built by the constructor and by
            ' CalcolaOreDisponibili, so zero hours counts as no choice here.
            If cmbOre.SelectedIndex = 0 Or cmbRumore.SelectedIndex = -1 Then
                Return -2
            Else
                If idRecord = -1 Then 'inserimento
                    Return InserisciDati()
                Else 'aggiornamento
                    Return AggiornaDati()
                End If
            End If
        End If

    End Function
    Private Sub cmdEliminaControllo_Click(sender As Object, e As EventArgs) Handles cmdEliminaControllo.Click
        Dim sql As String
        Dim db As New Database
        If MsgBox("Eliminare i dati selezionati?", MsgBoxStyle.YesNo, "Conferma eliminazione") = MsgBoxResult.No Then Exit Sub
        ' The table depends on the mode, but the presenza total is recomputed from cdc_operai in
        ' both modes. The event is raised only when the delete does not throw.
        sql = "delete from " & If(controlloOfficina, "ore_operai_officina", "cdc_operai") & " where id = " & idRecord
        Try
            db.EseguiSql(sql)
            AggiornaOreOperaio()
            RaiseEvent ControlloEliminato(Me, lblMatricola.Text)
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "SalvaDati", "Errore esecuzione sql")
        End Try

    End Sub

    Private Sub lavoroOperai_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The DemoVersion setting marks the control with a light green background.
        If My.Settings.Item("DemoVersion") Then Me.BackColor = Color.LightGreen
    End Sub
End Class
