Imports LinqDataAccess
Imports LinqDataAccess.Produzione.Model
Imports LinqDataAccess.Produzione.Repository

''' <summary>
''' Every test first calls Dati.Prepara, which empties and refills the shared tables, so no test
''' sees another test's rows.
''' </summary>
Public Class AttivitaRapportiniRepositoryTests

    Private ReadOnly repository As New AttivitaRapportiniRepository

    <Fact>
    Public Sub GetAttivitaGenericaByDataETurno_ReturnsTheStoredGeneralActivity()
        Dati.Prepara()
        ' Report 11 is on the active Generale site 3 with work 2, so it is shift leader 1001's
        ' general report for the day.
        Dati.InserisciRapportino(11, 3, 2)
        ' One ordinary activity and one general activity on the same report; the lookup must
        ' return the Generica = 1 row.
        TestDb.Esegui("insert into attivita_rapportino (FK_Rapportino, DescrizioneAttivita, Generica) values (11, @p0, 0), (11, @p1, 1)",
                      "del cantiere", "generale")
        Dim db = LinqDALGlobals.Instance.GetNewProduzioneDataContext()

        Dim attivita = repository.GetAttivitaGenericaByDataETurno(db, 1, Dati.Giorno, "1001")

        Assert.Equal("generale", attivita.DescrizioneAttivita)
        Assert.Equal("Generale", attivita.rapportino.cantiere1.nome)
        ' The lookup by report returns the ordinary activity here, not the general one.
        Assert.Equal("del cantiere", repository.GetAttivitaRapportinoByIdRapportino(db, 11).DescrizioneAttivita)
    End Sub

    <Fact>
    Public Sub GetAttivitaGenericaByDataETurno_WithoutOne_GivesANewOneOnTheShiftLeadersGeneralReport()
        Dati.Prepara()
        Dati.InserisciRapportino(11, 3, 2)
        Dati.InserisciRapportino(12, 1, 1)
        Dim db = LinqDALGlobals.Instance.GetNewProduzioneDataContext()

        ' No activity exists yet, so the repository builds a new general activity on the existing
        ' general report 11.
        Dim attivita = repository.GetAttivitaGenericaByDataETurno(db, 1, Dati.Giorno, "1001")
        Assert.True(attivita.Generica)
        Assert.Equal(11, attivita.rapportino.id)
        Assert.Equal("Generale", attivita.rapportino.cantiere1.nome)

        ' As RiepilogoAttivita saves its cards: only an activity with text is added.
        Dim altra = repository.GetAttivitaRapportinoByIdRapportino(db, 12)
        ' Report 12 has no activity, so the lookup returns Nothing and the test makes a new one.
        Assert.Null(altra)
        altra = New attivita_rapportino With {.FK_Rapportino = 12, .DescrizioneAttivita = "scavo"}
        repository.Add(db, altra)
        db.SaveChanges()
        ' Only report 12's activity is written. The general activity from the lookup stays unsaved
        ' until it is added.
        Assert.Equal(1, TestDb.Leggi("select Id from attivita_rapportino").Rows.Count)

        attivita.DescrizioneAttivita = "riunione"
        repository.Add(db, attivita)
        db.SaveChanges()
        Dim righe = TestDb.Leggi("select FK_Rapportino, Generica from attivita_rapportino where DescrizioneAttivita = @p0", "riunione")
        Assert.Equal(11, CInt(righe.Rows(0)("FK_Rapportino")))
        Assert.True(CBool(righe.Rows(0)("Generica")))
        ' Saving the general activity reuses report 11 instead of adding a report, so there are
        ' still two reports.
        Assert.Equal(2, TestDb.Leggi("select id from rapportino").Rows.Count)
    End Sub

    <Fact>
    Public Sub GetAttivitaGenericaByDataETurno_WithoutAGeneralReport_GivesANewReportThatLoadsAndIsSavedWithIt()
        Dati.Prepara()
        Dati.InserisciRapportino(12, 1, 1)
        Dim db = LinqDALGlobals.Instance.GetNewProduzioneDataContext()

        ' There is no general report, so a new report is built together with the activity, and its
        ' site and work can be read before it is saved.
        Dim attivita = repository.GetAttivitaGenericaByDataETurno(db, 1, Dati.Giorno, "1001")
        Assert.Equal("Generale", attivita.rapportino.cantiere1.nome)
        Assert.Equal("Attività generali", attivita.rapportino.lavoro1.descrizione)
        db.SaveChanges()
        ' A save before the activity is added does not write the new report: only report 12 is in
        ' the table.
        Assert.Equal(1, TestDb.Leggi("select id from rapportino").Rows.Count)

        attivita.DescrizioneAttivita = "riunione"
        repository.Add(db, attivita)
        ' The same entity is added twice; the save must still go through.
        repository.Add(db, attivita)
        db.SaveChanges()

        Dim rapportino = TestDb.Leggi("select id, data, settimana, turno, capoturno, cantiere, lavoro, coefficiente from rapportino where id = 13").Rows(0)
        ' Report 13 takes the day, week 19, shift 1, leader 1001, the active Generale site 3 (not
        ' the inactive site 2 placed first), work 2 and the setup coefficient 80.
        Assert.Equal({13, Dati.Giorno, 19, 1, "1001", 3, 2, 80}, rapportino.ItemArray)
        Assert.Equal(13, CInt(TestDb.Leggi("select FK_Rapportino from attivita_rapportino where Generica = 1").Rows(0)(0)))
        ' A fresh context finds the stored general activity again through its report.
        Assert.Equal("Generale", repository.GetAttivitaGenericaByDataETurno(LinqDALGlobals.Instance.GetNewProduzioneDataContext(), 1, Dati.Giorno, "1001").rapportino.cantiere1.nome)
    End Sub

End Class
