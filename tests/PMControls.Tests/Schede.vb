
''' <summary>
''' What the card tests share: the rows they start from (worker 10, Rossi Mario, present on Giorno
''' with no hours yet, and report 5 of shift 1 on that day), Righe to read rows back, and Ospite,
''' the form that hosts a card as the program's forms do.
''' </summary>
Public Module Schede

    Public ReadOnly Giorno As New Date(2024, 5, 6)

    Public Sub Prepara()
        TestDb.Svuota("attivita_rapportino", "utilizzo_materiale", "utilizzo_macchine", "utilizzo_esplosivo", "estrazione", "ripiena",
                      "cdc_operai", "rapportino", "presenza", "indennita_assegnate", "anomalie_presenze_operai", "sondaggi",
                      "ore_operai_officina", "UtilizzoMaterialeOfficina", "materiale", "lavoro", "cantiere", "operaio", "turno")
        TestDb.Esegui("insert into turno (id, nome, attivo, visibile_capiturno) values (1, @p0, 1, 1)", "PRIMO TURNO")
        TestDb.Esegui("insert into operaio (matricola, cognome, nome, nota, capoturno, turno, attivo, visibile_capiturno) " &
                      "values (@p0, @p1, @p2, @p3, 1, 1, 1, 1)", "10", "Rossi", "Mario", "")
        TestDb.Esegui("insert into cantiere (id, nome, zona, attivo, posizione) values (1, @p0, 0, 1, 1)", "CANTIERE NORD")
        TestDb.Esegui("insert into lavoro (id, descrizione, zona, preparazione, coltivazione, attivo, posizione, cemento, fluidificante, db, description) " &
                      "values (1, @p0, 0, 0, 1, 1, 1, 0, 0, 85, @p1)", "COLTIVAZIONE", "")
        TestDb.Esegui("insert into rapportino (id, data, settimana, turno, capoturno, cantiere, lavoro, coefficiente, ore_tot, dettaglio_turno, sabato, conteggia_sterile) " &
                      "values (5, @p0, 19, 1, @p1, 1, 1, 80, 0, @p2, 0, 1)", Giorno, "10", "")
        TestDb.Esegui("insert into presenza (id, data, settimana, matricola, stato, turno, ore_tot, sabato) values (1, @p0, 19, @p1, 0, 1, 0, 0)", Giorno, "10")
    End Sub

End Module

''' <summary>
''' A shown form holding one card, on the test's thread. The message boxes the card shows meanwhile
''' are recorded in Messaggi as "title|text" and answered from Risposte (OK when empty).
''' </summary>
Public NotInheritable Class Ospite
    Implements IDisposable

    Public ReadOnly Messaggi As New List(Of String)
    Public ReadOnly Risposte As New Queue(Of DialogResult)
    Private ReadOnly form As New Form
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New(ByVal scheda As UserControl)
        form.Controls.Add(scheda)
        form.Show()
        timer.Start()
    End Sub

    Private Sub Rispondi() Handles timer.Tick
        FinestreMessaggio.Rispondi(Messaggi, Risposte)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        form.Dispose()
    End Sub

End Class
