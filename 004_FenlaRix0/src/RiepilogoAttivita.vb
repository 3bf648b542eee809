Imports LinqDataAccess

Public Class RiepilogoAttivita

    Private Sub RiepilogoAttivita_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Carica i dati del capoturno e la data di inserimento nella label
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)
    End Sub

#Region "Variabili Globali"

    Private glossarioRepository As New Produzione.Repository.GlossarioAttivitaCantieriRepository
    Private rapportiniRepository As New Produzione.Repository.RapportiniRepository
    ''' <summary>
    ''' One context shared by every repository query and by each detail's save, so everything loaded
    ''' here is saved through the same context.
    ''' </summary>
    Private dataModel As Produzione.Model.ProduzioneDataModel = LinqDALGlobals.Instance.GetNewProduzioneDataContext()

#End Region

#Region "Costruttore"

    ''' <summary>
    ''' Field initializers have already run here, so dataModel exists when CaricaCantieri loads the
    ''' reports as soon as the form is created.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CaricaCantieri()

    End Sub

#End Region

#Region "Ridimensionamento Pannello"

    Private Sub mainPanel_SizeChanged(sender As Object, e As EventArgs) Handles mainPanel.SizeChanged

        For Each c As Control In mainPanel.Controls
            ' Each detail is kept 30 px narrower than the panel, e.g. an 883 px panel gives 853 px
            ' controls.
            c.Width = mainPanel.Width - 30
        Next

    End Sub

#End Region

#Region "Metodi privati"

    ''' <summary>
    ''' Builds one detail per site report of the current shift and date, then one for the general
    ''' activity.
    ''' </summary>
    Private Sub CaricaCantieri()

        Dim dettaglio As PMControls.DettaglioAttività
        Dim attivitaRapportiniRepository As New Produzione.Repository.AttivitaRapportiniRepository

        'Ottiene la lista dei rapportini relativi al turno e alla data correnti
        For Each rapp As Produzione.Model.rapportino In rapportiniRepository.GetRapportiniByDataETurno(dataModel, idTurnoCorrente, DataInserimentoShort)
            dettaglio = New PMControls.DettaglioAttività

            'Prende l'attivita relativa al rapportino corrente, in assenza di una crea un nuovo record vuoto
            dettaglio.attivitaCorrente = attivitaRapportiniRepository.GetAttivitaRapportinoByIdRapportino(dataModel, rapp.id)
            ' The new record only carries the report key.
            If dettaglio.attivitaCorrente Is Nothing Then
                dettaglio.attivitaCorrente = New Produzione.Model.attivita_rapportino
                dettaglio.attivitaCorrente.FK_Rapportino = rapp.id
            End If
            'Legge sigla cantiere e descrizione del lavoro
            dettaglio.Cantiere = rapp.cantiere1.nome
            dettaglio.Lavoro = rapp.lavoro1.descrizione

            'Ottiene la lista degli operai assegnati al rapportino corrente
            For Each op As Produzione.Model.cdc_operai In rapp.cdc_operai
                dettaglio.LstOperai.Add(String.Format("{0} {1} ({2} ore)", op.operaio.cognome, op.operaio.nome, op.ore.ToString))
            Next

            'Aggiorna il controllo con la lista degli operai impiegati per il cantiere corrente
            dettaglio.AggiornaOperai()

            'Aggiunge le attività correnti alla lista
            mainPanel.Controls.Add(dettaglio)
        Next

        'Collega l'attività generica (non a rapportino) al controllo, poteva essere anche null, in questo modo 
        'se non ha elementi è inserita al primo salvataggio, se ci sono i campi vengono aggiornati anzichè 
        'salvati
        dettaglio = New PMControls.DettaglioAttività
        ' The general activity is added after the loop, so it is always the last control in the
        ' panel.
        dettaglio.attivitaCorrente = attivitaRapportiniRepository.GetAttivitaGenericaByDataETurno(dataModel,
                                                                                                  idTurnoCorrente,
                                                                                                  DataInserimentoShort,
                                                                                                  matCapoturno)

        'Importa i dati statici negli appositi campi
        dettaglio.Cantiere = dettaglio.attivitaCorrente.rapportino.cantiere1.nome
        dettaglio.Lavoro = dettaglio.attivitaCorrente.rapportino.lavoro1.descrizione
        'Aggiunge le attività generiche al pannello
        mainPanel.Controls.Add(dettaglio)

    End Sub

    Private Sub SalvaDati()

        'Ciclo su tutti i controlli DettaglioAttività per salvare le attività
        For Each dett As PMControls.DettaglioAttività In mainPanel.Controls
            ' Every control in mainPanel must be a DettaglioAttività, or this loop fails with an
            ' invalid cast.
            dett.SalvaDati(dataModel)
        Next

    End Sub

#End Region

#Region "GestioneEventi"

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click

        ' Both answers close the form; only Yes saves first.
        If MessageBox.Show("Salvare i dati prima di chiudere?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            SalvaDati()
        End If

        Me.Close()

    End Sub

    Private Sub cmdInserisci_Click(sender As Object, e As EventArgs) Handles cmdInserisci.Click

        'Salva tutte le attività
        SalvaDati()
        Me.Close()

    End Sub

#End Region

End Class
