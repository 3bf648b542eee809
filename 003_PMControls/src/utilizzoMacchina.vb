' Lets a user pick a machine, an hour amount and optionally an activity for one report, and writes
' that choice as a row of utilizzo_macchine. Machines are loaded into cmbMacchina at construction;
' choosing one fills cmbAttivita with that machine's activities through the repository. ArrayLists
' kept index-aligned with both combos turn a selected index back into an id. SalvaDati checks the
' combos, then inserts or updates depending on whether idRecord is still -1, and the delete button
' removes the row and raises ControlloEliminato.
Imports MireRen.mdlDataStructure
Imports LinqDataAccess

Public Class utilizzoMacchina

    'Struttura dati utilizzata per caricare le macchine inserite a database all'interno del controllo
    Private Structure datiMacchina
        Dim id As Integer
        Dim descrizione As String
    End Structure

    'defizione delle costanti per la creazione della combo delle ore
    Const minOre As Double = 0.5
    Const maxOre As Double = 8
    Const inc As Double = 0.5

    ''' <summary>
    ''' Parallel to cmbMacchina.Items: index n here holds the machine for combo item n, so
    ''' SelectedIndex reads its id back.
    ''' </summary>
    Private datiMacchine As New ArrayList
    ''' <summary>
    ''' Parallel to cmbAttivita.Items and refilled on every machine change.
    ''' </summary>
    Private datiAttivitaMacchina As New ArrayList
    Private log As New Logger
    Private idRapportino As Integer
    ''' <summary>
    ''' -1 means no row exists yet, so SalvaDati inserts; any other value is the row to update or
    ''' delete.
    ''' </summary>
    Private idRecord As Integer
    ''' <summary>
    ''' Sent with ControlloEliminato; AggiornaScheda can change it after construction.
    ''' </summary>
    Private schedaCorrente As Integer
    Private dataInserimento As Date

    '''''''''''''''''''''''''''''
    'DEFINIZIONE DEGLI EVENTI
    '''''''''''''''''''''''''''''

    Public Event ControlloEliminato(ByVal sender As utilizzoMacchina, ByVal scheda As Integer)

    '''''''''''''''''''''''''''''''''''''''''''''''''
    'CARICAMENTO DELLE MACCHINE A DATABASE
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub CaricaMacchine()
        ' Fills the combo and datiMacchine together, in posizione order, with active, visible
        ' machines of tipo 'Altro'. On a read error only a log entry is written, and the combo
        ' keeps whatever rows were added before the failure.
        Dim db As New Database
        Dim sql As String
        Dim dati As SqlClient.SqlDataReader
        Dim mac As datiMacchina
        Dim i As Integer = 0

        Me.cmbMacchina.Items.Clear()

        sql = "select id, descrizione " & _
        "from macchine where attiva = 1 and tipo = 'Altro' and visibile_capiturno = 1 order by posizione"

        Try
            db.ApriConnessione()
            dati = db.LeggiDati(sql)
            While dati.Read
                mac.id = CType(dati("id"), Integer)
                mac.descrizione = CType(dati("descrizione"), String)
                ' Inserting at i appends, because i counts the rows added so far.
                Me.datiMacchine.Insert(i, mac)
                Me.cmbMacchina.Items.Add(mac.descrizione)
                i = i + 1
            End While
            dati.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            log.LogErrore("utilizzoMacchina", "CaricaMacchine", "Errore caricamento dati da db")
            db.ChiudiConnessione()
        End Try

    End Sub


    '''''''''''''''''''''''''''''''''''''''''''''''
    'INSERIMENTO DEI DATI A DATABASE
    '''''''''''''''''''''''''''''''''''''''''''''''

    'NOTA.  Questa funzione restituisce l'ID del record inserito più recente.  Se viene
    'restituito un valore negativo vuole dire che si è verificato un errore nell'inserimento
    Private Function InserisciDati() As Integer
        ' Takes the next id as max(id)+1 over utilizzo_macchine, e.g. a largest id of 41 gives 42,
        ' stores it in idRecord and inserts the row with it.
        Dim sql As String
        Dim db As New Database
        Dim dati As SqlClient.SqlDataReader
        Dim macc As datiMacchina = CType(Me.datiMacchine.Item(Me.cmbMacchina.SelectedIndex), datiMacchina)
        Dim result As Integer

        sql = "select max(id) from utilizzo_macchine"
        db.ApriConnessione()
        Try
            dati = db.LeggiDati(sql)
            dati.Read()
            Me.idRecord = dati.Item(0) + 1
            dati.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            Me.idRecord = 1
            db.ChiudiConnessione()
        End Try

        ' FK_Attivita is written only when an activity is chosen; otherwise that column is left
        ' out of the insert.
        If Me.cmbAttivita.SelectedIndex <> -1 Then
            Dim activityMacchina As Produzione.Model.AttivitaMacchine = CType(Me.datiAttivitaMacchina.Item(Me.cmbAttivita.SelectedIndex), Produzione.Model.AttivitaMacchine)
            sql = "insert into utilizzo_macchine (id, rapportino, macchina, ore, FK_Attivita) "
            sql = sql & "values (" & Me.idRecord
            sql = sql & ", " & Me.idRapportino
            sql = sql & ", " & macc.id
            ' The hours text goes through ConvertiAPunto before being placed in the SQL text.
            sql = sql & ", " & ConvertiAPunto(Me.cmbOre.Text)
            sql = sql & ", " & activityMacchina.Id
            sql = sql & ")"
        Else
            sql = "insert into utilizzo_macchine (id, rapportino, macchina, ore) "
            sql = sql & "values (" & Me.idRecord
            sql = sql & ", " & Me.idRapportino
            sql = sql & ", " & macc.id
            sql = sql & ", " & ConvertiAPunto(Me.cmbOre.Text)
            sql = sql & ")"
        End If

        Try
            db.EseguiSql(sql)
            result = Me.idRecord
        Catch ex As Exception
            result = -1
            ' Resetting to -1 keeps the control in insert mode, so the next SalvaDati tries an
            ' insert again.
            Me.idRecord = -1
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rewrites machine and hours of row idRecord and returns idRecord, or -1 if the statement
    ''' fails; unlike InserisciDati it leaves idRecord unchanged on failure.
    ''' </summary>
    Private Function AggiornaDati() As Integer
        Dim sql As String
        Dim db As New Database
        Dim macc As datiMacchina = CType(Me.datiMacchine.Item(Me.cmbMacchina.SelectedIndex), datiMacchina)
        Dim result As Integer

        If Me.cmbAttivita.SelectedIndex <> -1 Then
            Dim activityMacchina As Produzione.Model.AttivitaMacchine = CType(Me.datiAttivitaMacchina.Item(Me.cmbAttivita.SelectedIndex), Produzione.Model.AttivitaMacchine)
            sql = "update utilizzo_macchine set macchina = " & macc.id
            sql = sql & ", ore = " & ConvertiAPunto(Me.cmbOre.Text)
            sql = sql & ", FK_Attivita = " & activityMacchina.Id
            sql = sql & " where id = " & Me.idRecord
        Else
            sql = "update utilizzo_macchine set macchina = " & macc.id
            sql = sql & ", ore = " & ConvertiAPunto(Me.cmbOre.Text)

            sql = sql & " where id = " & Me.idRecord
        End If


        Try
            db.EseguiSql(sql)
            result = Me.idRecord
        Catch ex As Exception
            result = -1
        End Try

        Return result

    End Function

    'NOTA.  Questa funzione restituisce l'ID del record inserito più recente.  Se viene
    'restituito un valore negativo vuole dire che si è verificato un errore nell'inserimento

    Public Function SalvaDati() As Integer
        ' Returns -2 without touching the database when no machine is chosen, the hours are on the
        ' "0" entry at index 0, or the chosen machine has activities but none is selected.
        If Me.cmbMacchina.SelectedIndex = -1 Or _
            Me.cmbOre.SelectedIndex = 0 Or _
            (Me.cmbAttivita.Items.Count > 0 And Me.cmbAttivita.SelectedIndex = -1) Then
            Return -2
        Else
            ' Any value other than -1 is taken as an existing row.
            If Me.idRecord = -1 Then
                Return InserisciDati()
            Else
                Return AggiornaDati()
            End If
        End If

    End Function

    ''''''''''''''''''''''''''''
    'COSTRUTTORI DELLA CLASSE
    ''''''''''''''''''''''''''''
    Public Sub New(ByVal id As Integer, ByVal rapportino As Integer, ByVal scheda As Integer, ByVal macchina As String, ByVal ore As Double, ByVal giorno As Date, ByVal idAttivita As Integer?)

        ' Rebuilds a control for an already saved row with the given id.
        Dim context As Produzione.Model.ProduzioneDataModel = LinqDALGlobals.Instance.GetNewProduzioneDataContext
        Dim activity As Produzione.Model.AttivitaMacchine
        Dim singleActivity As Produzione.Model.AttivitaMacchine
        Dim repository As Produzione.Repository.AttivitaMacchineRepository = New Produzione.Repository.AttivitaMacchineRepository

        ' Chiamata richiesta da Progettazione componenti.
        ' La chiamata è richiesta da Progettazione componenti.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.dataInserimento = giorno
        Me.idRapportino = rapportino
        Me.idRecord = id
        Me.schedaCorrente = scheda

        ' Machines must be loaded before SelectedItem is set below, since the selection matches by
        ' description.
        Me.CaricaMacchine()

        Me.cmbOre.Items.Clear()
        Me.cmbOre.Items.Add("0")
        Dim i As Double = minOre
        Do
            Me.cmbOre.Items.Add(i)
            i = i + inc
        Loop While i <= maxOre

        ' Setting the machine fires cmbMacchina_SelectedIndexChanged, which fills
        ' datiAttivitaMacchina; the activity search below depends on that having run first. A
        ' description not in the list leaves no machine and no activities selected.
        Me.cmbMacchina.SelectedItem = macchina
        ' ore is a Double, so it matches one of the Double items added above, e.g. 2.5.
        Me.cmbOre.SelectedItem = ore

        'Selezioniamo nella combo l'attività
        If idAttivita.HasValue Then
            activity = repository.GetAttivitaMacchineById(context, idAttivita.Value)

            ' The matching activity's position in datiAttivitaMacchina is also its index in
            ' cmbAttivita.
            For Each singleActivity In Me.datiAttivitaMacchina
                If singleActivity.Id = idAttivita Then
                    Me.cmbAttivita.SelectedIndex = Me.datiAttivitaMacchina.IndexOf(singleActivity)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' New, unsaved entry: idRecord is -1 and hours start on "0", so SalvaDati returns -2 until
    ''' hours are chosen.
    ''' </summary>
    Public Sub New(ByVal rapportino As Integer, ByVal scheda As Integer, ByVal giorno As Date)

        ' Chiamata richiesta da Progettazione componenti.
        ' La chiamata è richiesta da Progettazione componenti.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.dataInserimento = giorno
        Me.idRapportino = rapportino
        Me.idRecord = -1
        Me.schedaCorrente = scheda

        Me.CaricaMacchine()

        Me.cmbOre.Items.Clear()
        Me.cmbOre.Items.Add("0")
        Me.cmbOre.SelectedIndex = 0
        Dim i As Double = minOre
        Do
            Me.cmbOre.Items.Add(i)
            i = i + inc
        Loop While i <= maxOre
    End Sub

    ''' <summary>
    ''' Preselects machine and hours but still has no row, so the first SalvaDati inserts.
    ''' </summary>
    Public Sub New(ByVal rapportino As Integer, ByVal scheda As Integer, ByVal giorno As Date, ByVal macchina As String, ByVal ore As Double)

        ' Chiamata richiesta da Progettazione componenti.
        ' La chiamata è richiesta da Progettazione componenti.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.dataInserimento = giorno
        Me.idRapportino = rapportino
        Me.idRecord = -1
        Me.schedaCorrente = scheda

        Me.CaricaMacchine()

        Me.cmbOre.Items.Clear()
        Me.cmbOre.Items.Add("0")
        Me.cmbOre.SelectedIndex = 0
        Dim i As Double = minOre
        Do
            Me.cmbOre.Items.Add(i)
            i = i + inc
        Loop While i <= maxOre

        Me.cmbMacchina.SelectedItem = macchina
        Me.cmbOre.SelectedItem = ore

    End Sub

    ''' <summary>
    ''' Updates the value later reported by ControlloEliminato.
    ''' </summary>
    Public Sub AggiornaScheda(ByVal scheda As Integer)
        Me.schedaCorrente = scheda
    End Sub

    Private Sub cmdEliminaControllo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaControllo.Click

        Dim sql As String
        Dim db As New Database

        ' Disabled first so a second click cannot issue another delete; it stays disabled if the
        ' delete fails.
        Me.cmdEliminaControllo.Enabled = False

        sql = "delete from utilizzo_macchine where id = " & Me.idRecord

        Try
            db.EseguiSql(sql)
            ' The event is raised only after the delete succeeds; on failure only a log entry is
            ' written.
            RaiseEvent ControlloEliminato(Me, Me.schedaCorrente)
        Catch ex As Exception
            log.LogErrore("utilizzoMacchina", "cmdEliminaControllo", ex.Message)
        End Try

    End Sub

    ''''''''''''''''''''''''''''''''''''
    'ABILITAZIONE DELLA VERSIONE DEMO
    ''''''''''''''''''''''''''''''''''''

    Private Sub utilizzoMacchina_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A true DemoVersion setting turns the background light green.
        If CBool(My.Settings("DemoVersion")) Then
            Me.BackColor = Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' Reloads the activities for the newly chosen machine, clearing list and combo together so
    ''' their indexes stay aligned.
    ''' </summary>
    Private Sub cmbMacchina_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMacchina.SelectedIndexChanged
        Dim context As Produzione.Model.ProduzioneDataModel
        Dim repository As Produzione.Repository.AttivitaMacchineRepository
        Dim activity As Produzione.Model.AttivitaMacchine
        Dim k As Integer
        Dim macchina As datiMacchina
        context = LinqDALGlobals.Instance.GetNewProduzioneDataContext
        repository = New Produzione.Repository.AttivitaMacchineRepository
        k = 0
        macchina = CType(Me.datiMacchine.Item(Me.cmbMacchina.SelectedIndex), datiMacchina)
        Me.datiAttivitaMacchina.Clear()
        Me.cmbAttivita.Items.Clear()
        For Each activity In repository.GetAttivitaDisponibiliMacchina(context, macchina.id)
            Me.datiAttivitaMacchina.Insert(k, activity)
            Me.cmbAttivita.Items.Add(activity.Descrizione)
            k = k + 1
        Next
        ' k ends as the number of activities loaded; zero hides the activity controls, and
        ' SalvaDati then stops requiring an activity because cmbAttivita has no items.
        If k = 0 Then
            Me.lblAttivita.Visible = False
            Me.cmbAttivita.Visible = False
        Else
            Me.lblAttivita.Visible = True
            Me.cmbAttivita.Visible = True
        End If
    End Sub
End Class
