Imports System.Data.SqlClient
Imports MireRen

''' <summary>
''' Panel for one worker's hours on one day. idRecord of -1 means the entry is not saved yet;
''' controlloOfficina chooses the workshop store over cdc_operai.
''' </summary>
Public Class lavoroOperaiOfficina

    'variabili
    Public dataIntervento As Date       'giorno di svolgimento dell'intervento
    Dim idRapportino As Integer         'rapportino di riferimento
    ''' <summary>
    ''' SalvaDati inserts while this is -1 and updates afterwards, so every insert path must store
    ''' the new id here.
    ''' </summary>
    Dim idRecord As Integer             'valore univoco del record, in caso di modifica ore (-1 in cado di inserimento)
    Dim oreDisponibili As Double        'variabile utilizzata per il controllo delle ore inserite
    Dim maxOre As Double                'max numero di ore inseribili in una giornata di servizio
    Dim log As New Logger               'logger
    Dim inc As Double                   'variabile incrementale
    Dim controlloOfficina As Boolean
    Dim erroreOfficina As Boolean
    Dim datiOreOperaiOfficina As New OreOperaiOfficina
    Public Event ControlloEliminato(sender As lavoroOperaiOfficina, matricola As String)

    ''' <summary>
    ''' restituisce l'effettivo numero di ore, inserito nel caso da decimal
    ''' </summary>
    ''' <returns></returns>
    Public Function RestituisciOre() As Double
        If nudOre.Value = 0 Then
            Return 0
        Else
            RestituisciOre = ConvertiAVirgola(nudOre.Value)
        End If
    End Function

    ''' <summary>
    ''' aggiorna nella tabella presenza le ore totali della matricola nella giornata,
    ''' sommando le ore già inserite
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub AggiornaOreOperaio()
        Dim sql As String
        Dim db As New Database
        'leggo le ore impegnate nello stesso giorno per la matricola
        sql = "select sum(ore) from cdc_operai where matricola = '" & Replace(lblMatricola.Text, "'", "''")
        sql &= "' and data = '" & RestituisciData(dataIntervento, True)
        sql &= "'"
        Dim sqlR As SqlDataReader
        db.ApriConnessione()
        sqlR = db.LeggiDati(sql)
        Dim oreGiaInserite As Double
        ' When the worker has no rows that day, sum() returns NULL and reading it as Double
        ' throws, so the total falls back to 0 and presenza is reset to 0.
        Try
            sqlR.Read()
            'leggo le ore già inserite
            oreGiaInserite = sqlR(0)
            sqlR.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            oreGiaInserite = 0
            db.ChiudiConnessione()
        End Try
        'aggiorno la tabella presenza
        sql = "update presenza set ore_tot = " & ConvertiAPunto(oreGiaInserite)
        sql &= " where matricola = '" & Replace(lblMatricola.Text, "'", "''")
        sql &= "' and data = '" & RestituisciData(dataIntervento, True)
        sql &= "'"
        Try
            db.EseguiSql(sql)
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "AggiornaOreOperaio", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' calcola le ore disponbili per la matricola, visto che è possibile avere più controlli nella 
    ''' giornata la disponibilità deve essere calcolata sottraendo le ore già inserite
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub CalcolaOreDisponibili()
        Dim sql As String
        Dim db As New Database
        'leggo le ore impegnate nello stesso giorno per la matricola
        sql = "select sum(ore) from cdc_operai where matricola = '" & Replace(lblMatricola.Text, "'", "''")
        sql &= "' and data = '" & RestituisciData(dataIntervento, True)
        sql &= "'"
        Dim sqlR As SqlDataReader
        db.ApriConnessione()
        sqlR = db.LeggiDati(sql)
        Try
            sqlR.Read()
            'imposto le ore sottraendo alle ore massime quelle già inserite
            oreDisponibili = maxOre - sqlR(0)
            sqlR.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "CalcolaOreDisponibili", "Errore caricamento da db. " & ex.Message)
            oreDisponibili = maxOre
            db.ChiudiConnessione()
        End Try
    End Sub

    ''' <summary>
    ''' nuova versione della sub new, viene passata in ingresso la matricola da selezionare 
    ''' in elenco, nome e cognome e la data
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Sub New(ByVal matricola As String, cognome As String, nome As String, giorno As Date, rapportino As Integer, Optional massimoOre As Double = 8, Optional officina As Boolean = False)

        InitializeComponent()
        'setto le variabili locali
        idRecord = -1
        ' Constructor for a new entry. idRecord is -1, so the first save inserts. maxOre defaults
        ' to 8.
        lblMatricola.Text = matricola
        lblNominativo.Text = cognome & " " & nome
        dataIntervento = giorno
        idRapportino = rapportino
        maxOre = massimoOre
        inc = 0
        ' The first noise level is preselected, so cmbRumore.Text is never empty when it is
        ' written to the db column, even while the combo is hidden.
        cmbRumore.SelectedIndex = 0
        If officina Then
            Label3.Visible = False
            cmbRumore.Visible = False
        End If
        ' Zero hours means no save: SalvaDati returns -2.
        nudOre.Value = 0
        controlloOfficina = officina
    End Sub

    ''' <summary>
    ''' Builds the panel from an existing workshop record. Workshop mode is forced, and the record
    ''' id is kept, so saving updates that record.
    ''' </summary>
    Sub New(ByVal dettagliOfficina As OreOperaiOfficina.recordOreOperaiOfficina)
        InitializeComponent()
        dataIntervento = dettagliOfficina.data
        idRecord = dettagliOfficina.id
        lblMatricola.Text = dettagliOfficina.matricola
        lblNominativo.Text = dettagliOfficina.nominativo
        nudOre.Value = dettagliOfficina.ore
        cmbRumore.Visible = False
        Label3.Visible = False
        controlloOfficina = True
    End Sub

    ''' <summary>
    ''' costruttore usato in caso di modifica ore, create per ora per ogni db caricato
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal id As Integer, giorno As Date)

        Dim sql As String
        Dim db As New Database
        InitializeComponent()
        'setto le variabili locali
        dataIntervento = giorno
        ' If loading fails below, the error is only logged. The labels keep their designer text,
        ' but idRecord still holds the id, so a save updates that row.
        idRecord = id
        'carico i dati dal db
        sql = "select cdc_operai.matricola, cognome, nome, ore, db "
        sql &= "from cdc_operai, operaio "
        sql &= "where cdc_operai.matricola = operaio.matricola "
        sql &= "and cdc_operai.id = " & idRecord
        Try
            db.ApriConnessione()
            Dim sqlR As SqlDataReader = db.LeggiDati(sql)
            sqlR.Read()
            'carico i dati nel controllo
            idRecord = id
            lblMatricola.Text = sqlR("matricola")
            lblNominativo.Text = sqlR("cognome") & " " & sqlR("nome")
            nudOre.Value = ConvertiAVirgola(sqlR("ore"))
            cmbRumore.SelectedItem = ConvertiAPunto(sqlR("db"))
            sqlR.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("lavoroOperai", "Creazione in base all'id", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' li metodo inserisciDatiOfficina inserisce i dati sul db officina
    ''' </summary>
    Private Sub InserisciDatiOfficina()
        Dim record As OreOperaiOfficina.recordOreOperaiOfficina = Nothing
        Try
            ' Zero hours writes nothing to the workshop store.
            If RestituisciOre() = 0 Then
                Exit Sub
            End If
            ' The id is kept in idRecord, so a later save updates this record instead of inserting
            ' it again.
            idRecord = datiOreOperaiOfficina.getMaxId()
            record.id = idRecord
            record.intervento = idRapportino
            record.data = dataIntervento
            record.matricola = lblMatricola.Text
            record.ore = RestituisciOre()
            datiOreOperaiOfficina.InserisciOreOperaiOfficina(record)
        Catch ex As Exception
            idRecord = -1
            erroreOfficina = True
            MsgBox("Errore salvataggio ore operai! " & ex.Message, MsgBoxStyle.Critical, "Errore")
            log.LogErrore("lavoroOperai", "InserisciDatiOfficina", "Errore salvataggio ore operai! " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' metodo che aggiorna i dati sul db officina
    ''' </summary>
    Private Sub AggiornaDatiOfficina()
        Dim record As OreOperaiOfficina.recordOreOperaiOfficina = Nothing
        Try
            If RestituisciOre() = 0 Then
                Exit Sub
            End If
            record.id = idRecord
            record.ore = RestituisciOre()
            datiOreOperaiOfficina.ModificaOreOperaiOfficina(record)
        Catch ex As Exception
            erroreOfficina = True
            MsgBox("Errore salvataggio ore operai! " & ex.Message, MsgBoxStyle.Critical, "Errore")
            log.LogErrore("lavoroOperai", "InserisciDatiOfficina", "Errore salvataggio ore operai! " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' funzione che inserisce i dati sul db
    ''' </summary>
    ''' <returns></returns>
    Private Function InserisciDati() As Integer

        Dim db As New Database
        Dim sql As String
        'ricavo l'ultimo id inserito
        sql = "select max(id) from cdc_operai"
        Try
            db.ApriConnessione()
            Dim sqlR As SqlDataReader = db.LeggiDati(sql)
            sqlR.Read()
            ' The next id is max + 1. On an empty table max() is NULL, the read throws, and
            ' numbering starts at 1. The connection is closed on both paths below.
            idRecord = sqlR(0) + 1
            sqlR.Close()
        Catch ex As Exception
            idRecord = 1
        End Try
        db.ChiudiConnessione()
        'inserisco il dato
        sql = "insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) "
        sql &= "values (" & idRecord
        sql &= ", '" & RestituisciData(dataIntervento, True)
        ' Week number with weeks starting on Monday; week 1 is the first week with at least four
        ' days in the new year.
        sql &= "', " & DatePart(DateInterval.WeekOfYear, dataIntervento, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
        sql &= ", '" & Replace(lblMatricola.Text, "'", "''")
        sql &= "', " & idRapportino
        sql &= ", " & ConvertiAPunto(nudOre.Value)
        sql &= ", " & cmbRumore.Text & ")"
        Try
            db.EseguiSql(sql)
            'aggiorno le ore dell'operaio
            AggiornaOreOperaio()
            Return idRecord
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "InserimentoDati", "Errore esecuzione sql")
            idRecord = -1
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' funzione che aggiorna il dato già inserito
    ''' </summary>
    ''' <returns></returns>
    Private Function AggiornaDati() As Integer
        Dim db As New Database
        Dim sql As String
        sql = "update cdc_operai "
        sql &= "set ore = " & ConvertiAPunto(nudOre.Value)
        sql &= ", db = " & cmbRumore.Text
        sql &= " where id = " & idRecord
        Try
            db.EseguiSql(sql)
            'aggiorno le ore dell'operaio
            AggiornaOreOperaio()
            Return idRecord
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "AggiornaDati", "Errore esecuzione sql")
            ' -1 tells the caller the update failed.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' restituisce l'id del record inserito
    ''' </summary>
    ''' <returns></returns>
    Public Function SalvaDati() As Integer
        ' Returns -2 in either mode when the hours are zero, before anything is written.
        If controlloOfficina Then
            If nudOre.Value = 0 Then
                Return -2
            End If
            'scrive dati sul database officina
            erroreOfficina = False
            If idRecord = -1 Then
                InserisciDatiOfficina()
            Else
                AggiornaDatiOfficina()
            End If
            If erroreOfficina Then Return -1
            Return idRecord
        Else
            If nudOre.Value = 0 Then
                Return -2
            End If
            'scrive dati sul database normale
            If idRecord = -1 Then
                'il record non esiste venga inserito nuovo record
                Return InserisciDati()
            Else
                'aggiornamento db
                Return AggiornaDati()
            End If
        End If

    End Function

    Private Sub cmdEliminaControllo_Click(sender As System.Object, e As System.EventArgs) Handles cmdEliminaControllo.Click
        Dim sql As String
        Dim db As New Database
        ' The dialog offers only Yes and No, so any answer other than No goes on to delete.
        If MsgBox("Eliminare i dati selezionati?", MsgBoxStyle.YesNo, "Conferma eliminazione") = MsgBoxResult.No Then
            Exit Sub
        End If
        sql = "delete from " & If(controlloOfficina, "ore_operai_officina", "cdc_operai") & " where id = " & idRecord
        Try
            db.EseguiSql(sql)
            ' Totals are recomputed after the delete, so presenza reflects the remaining rows. The
            ' event comes last and is skipped if the delete throws, so the container removes this
            ' panel only after a successful delete.
            AggiornaOreOperaio()
            RaiseEvent ControlloEliminato(Me, lblMatricola.Text)
        Catch ex As Exception
            log.LogErrore("lavoroOperai", "SalvaDati", "Errore esecuzione sql")
        End Try
    End Sub

    Private Sub lavoroOperai_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' In demo configuration the designer's light cyan background is replaced by light green.
        Dim isDemo As Boolean = My.Settings.Item("DemoVersion")
        If isDemo Then
            Me.BackColor = Color.LightGreen
        End If
    End Sub
End Class
