Imports LinqDataAccess
Imports LinqDataAccess.Produzione.Repository

Public Class LazyLoadingTests

    <Fact>
    Public Sub Navigations_LoadWhileTheOuterQueryIsStillBeingRead()
        Dati.Prepara()
        Dati.InserisciRapportino(11, 3, 2)
        ' Report 11 (Generale) has no cost-centre rows; report 12 (Nord 1) has one 8-hour row for
        ' worker 1002.
        Dati.InserisciRapportino(12, 1, 1)
        TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (1, @p0, 19, @p1, 12, 8, 85)", Dati.Giorno, "1002")
        Dim db = LinqDALGlobals.Instance.GetNewProduzioneDataContext()
        Dim letti As New List(Of String)

        ' As RiepilogoRapportini reads them: each navigation is loaded inside the loop.
        For Each rapportino In New RapportiniRepository().GetRapportiniByDataETurno(db, 1, Dati.Giorno)
            ' Each navigation, including the nested c.operaio, loads while the outer query is
            ' still being enumerated; the test fails if that load cannot run.
            letti.Add(rapportino.cantiere1.nome & " " & rapportino.turno1.nome & " " & rapportino.operaio.cognome & " " &
                      String.Join(",", rapportino.cdc_operai.Select(Function(c) c.operaio.cognome & " " & c.ore)))
        Next

        ' Report 11's empty cost-centre list leaves its line ending in a space.
        Assert.Equal({"Generale PRIMO TURNO Rossi ", "Nord 1 PRIMO TURNO Rossi Bianchi 8"}, letti)
    End Sub

End Class
