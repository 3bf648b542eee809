''' <summary>
''' The rows these tests share: shift 1, shift leader 1001 and worker 1002, a NORD site (1), an
''' inactive GENERALE site placed first (2) and an active one (3), a backfill work on NORD (1) and a
''' GENERALE work (2), the backfill plant 38 (10 m³ a cycle), three materials for automatic backfill
''' insertion (1 by its own figure, 2 cement, 3 fluidifier) and one without (4), setup coefficient 80.
''' </summary>
Module Dati

    Public ReadOnly Giorno As New DateTime(2024, 5, 6)

    Public Sub Prepara()
        TestDb.Configura()
        TestDb.Svuota("attivita_rapportino", "utilizzo_materiale", "utilizzo_macchine", "utilizzo_esplosivo", "estrazione",
                      "ripiena", "cdc_operai", "rapportino", "presenza", "anomalie_presenze_operai", "indennita_assegnate",
                      "sondaggi", "metri_esplorazione", "AttivitaMacchine", "macchine", "materiale", "lavoro", "cantiere",
                      "livelli", "setup", "turno", "operaio")
        TestDb.Esegui("insert into turno (id, nome, attivo, visibile_capiturno) values (1, @p0, 1, 1)", "PRIMO TURNO")
        TestDb.Esegui("insert into operaio (matricola, cognome, nome, nota, capoturno, turno, attivo, visibile_capiturno) " &
                      "values (@p0, @p1, @p2, @p3, 1, 1, 1, 1), (@p4, @p5, @p6, @p3, 0, 1, 1, 1)",
                      "1001", "Rossi", "Mario", "", "1002", "Bianchi", "Luca")
        TestDb.Esegui("insert into livelli (id, descrizione, cdc, attivo, posizione) values (1, @p0, @p1, 1, 1)", "Livello 1", "")
        TestDb.Esegui("insert into cantiere (id, nome, zona, livello, attivo, posizione) " &
                      "values (1, @p0, 0, 1, 1, 1), (2, @p1, 2, 1, 0, 0), (3, @p2, 2, 1, 1, 3)",
                      "Nord 1", "Generale chiuso", "Generale")
        TestDb.Esegui("insert into lavoro (id, descrizione, zona, preparazione, coltivazione, ripiena, attivo, posizione, cemento, fluidificante, db, description) " &
                      "values (1, @p0, 0, 0, 0, 1, 1, 1, 0.2, 0.01, 0, @p2), (2, @p1, 2, 0, 0, 0, 1, 1, 0, 0, 0, @p2)",
                      "Ripiena Nord", "Attività generali", "")
        TestDb.Esegui("insert into setup (id, coefficiente) values (1, 80)")
        TestDb.Esegui("insert into macchine (id, descrizione, gasolio, attiva, mq, portata, tipo, posizione) " &
                      "values (38, @p0, 0, 1, 10, 0, @p1, 1)", "Impianto ripiena", "Ripiena")
        TestDb.Esegui("insert into materiale (id, descrizione, posizione, preparazione, coltivazione, ripiena, attivo, InserimentoAutoRipiena, ValorePerMQRipiena, Cemento, Fluidificante) " &
                      "values (1, @p0, 1, 0, 0, 1, 1, 1, 2.5, 0, 0), (2, @p1, 2, 0, 0, 1, 1, 1, NULL, 1, 0), " &
                      "(3, @p2, 3, 0, 0, 1, 1, 1, NULL, 0, 1), (4, @p3, 4, 0, 0, 1, 1, 0, 3, 0, 0)",
                      "Inerte", "Cemento", "Fluidificante", "Altro")
    End Sub

    ''' <summary>
    ''' Inserts a report of shift 1 on Giorno for shift leader 1001.
    ''' </summary>
    Public Sub InserisciRapportino(ByVal id As Integer, ByVal cantiere As Integer, ByVal lavoro As Integer)
        TestDb.Esegui("insert into rapportino (id, data, settimana, turno, capoturno, cantiere, lavoro, coefficiente, ore_tot, dettaglio_turno, sabato, conteggia_sterile) " &
                      "values (@p0, @p1, 19, 1, @p2, @p3, @p4, 80, 0, @p5, 0, 1)", id, Giorno, "1001", cantiere, lavoro, "")
    End Sub

End Module
