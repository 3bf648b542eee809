''' <summary>
''' Attendance statistics, workers' hours on the reports and the allowances.
''' </summary>
Public Class PersonaleTests

    <Fact>
    Public Sub StatistichePersonale_AbsenteeismWorkingDaysAndPeoplePresent()
        Dati.Prepara()
        TestDb.Esegui("insert into stato_presenza values (0, 'Presente produzione', 1, 1, '', 0, 1, 1, 0, 0), " &
                      "(1, 'Ferie', 1, 2, '', 0, 0, 0, 0, 0), (2, 'Sostituzione capoturno', 1, 3, '', 1, 0, 1, 0, 1)")
        ' Friday: two present and one on holiday (a shift without a stand-in, so its leader counts
        ' apart); Saturday: one present with a stand-in shift leader.
        Dim venerdi = Giorno.AddDays(4), sabato = Giorno.AddDays(5)
        ' Only the id, day, worker and state vary between rows; every row is written in week 19,
        ' on shift 1, with 8 total hours and 0 in the sabato column.
        Dim presenza = Sub(id As Integer, data As Date, matricola As String, stato As Integer) TestDb.Esegui(
            "insert into presenza (id, data, settimana, matricola, stato, turno, ore_tot, sabato) values (@p0, @p1, 19, @p2, @p3, 1, 8, 0)", id, data, matricola, stato)
        presenza(1, venerdi, "1001", 0) : presenza(2, venerdi, "1002", 0) : presenza(3, venerdi, "1003", 1)
        presenza(4, sabato, "1001", 0) : presenza(5, sabato, "1002", 2)
        Dim statistiche As New StatistichePersonale

        ' The expected totals of 4 present and 1 absent cover both days, with Friday's holiday as
        ' the only absence.
        Dim assenteismo = statistiche.getDatiAssenteismo(venerdi, sabato)
        Assert.Equal({4, 1}, {assenteismo.presenti, assenteismo.assenti})
        ' The details are sorted as strings before comparing, so the order in which the method
        ' returns them does not matter.
        Assert.Equal({"CAPOTURNO 1", "Presente produzione 2", "Sostituzione capoturno 1"},
                     assenteismo.dettaglioPresenti.Select(Function(d) d.dettaglio & " " & d.numero).OrderBy(Function(d) d))
        ' Passing True leaves 2 present and 1 absent, so the two presences on Saturday no longer
        ' count while Friday's holiday still does.
        Dim senzaSabati = statistiche.getDatiAssenteismo(venerdi, sabato, True)
        Assert.Equal({2, 1}, {senzaSabati.presenti, senzaSabati.assenti})

        ' An average of 1 with two detail entries over the two days that have rows; the same days
        ' a week later have no presence rows, so both the average and the count are zero.
        Dim presenti = statistiche.getPresentiProduzione(venerdi, sabato)
        Assert.Equal({1, 2}, {presenti.media, presenti.dettaglio.Count})
        Dim nessuno = statistiche.getPresentiProduzione(venerdi.AddDays(7), sabato.AddDays(7))
        Assert.Equal({0, 0}, {nessuno.media, nessuno.dettaglio.Count})
        Assert.Equal({3, 0}, {statistiche.getNumOperaiECapiturno(), statistiche.getNumSoloOperai()})

        ' Working days are hours / 8: 16 hours of production in Nord under talc, 12 on the ramps in Sud under cement.
        Dati.Rapportino(1, venerdi, 1, 1, True) : Dati.Ore(1, 1, "1002", 16)
        ' Each report is keyed by its id, and the hours rows point at it, so 16 h / 8 = 2 days
        ' goes to Nord under talc and 12 h / 8 = 1.5 days to Sud under cement.
        Dati.Rapportino(2, venerdi, 2, 3, False) : Dati.Ore(2, 2, "1003", 12)
        Dim estrazione = statistiche.getGiornateOperaiEstrazione(venerdi, sabato)
        Assert.Equal({2.0, 2.0}, {estrazione.nordSottoTalco, estrazione.totale})
        Dim scavo = statistiche.getGiornateOperaiScavo(venerdi, sabato)
        Assert.Equal({1.5, 1.5}, {scavo.sudSottoCemento, scavo.totale})
    End Sub

    <Fact>
    Public Sub LavoroOperai_HoursPerReportAndWorkTypeFromTheFirstToTheLastDay()
        Dati.Prepara()
        Dim ultimo = Giorno.AddDays(2)
        ' Report 1 on the first day carries 6 + 2 = 8 hours. Report 2 on the last day carries 4
        ' hours. Report 3, the day after the last, is out of range, so its 5 hours must never
        ' appear in the results.
        Dati.Rapportino(1, Giorno, 1, 1, True) : Dati.Ore(1, 1, "1002", 6) : Dati.Ore(2, 1, "1003", 2)
        Dati.Rapportino(2, ultimo, 2, 3, False) : Dati.Ore(3, 2, "1002", 4)
        Dati.Rapportino(3, ultimo.AddDays(1), 2, 3, False) : Dati.Ore(4, 3, "1002", 5)
        Dim lavoro As New lavoroOperai

        ' Sorting by hours puts Sud's 4 before Nord's 8, and both of Nord's hours rows come back
        ' merged into one line of 8.
        Dim dettagli = lavoro.GetDettagliOperai(Giorno, ultimo).OrderBy(Function(d) d.ore).ToList
        Assert.Equal({"Sud Rampe Sotto cemento 4", "Nord Coltivazione Sotto talco 8"}, dettagli.Select(Function(d) d.cantiere & " " & d.lavoro & " " & d.zona & " " & d.ore))
        Assert.Equal({"PRIMO TURNO", "Rossi Mario", "Livello 1"}, {dettagli(1).turno, dettagli(1).capoturno, dettagli(1).livello})

        ' The talc option selects only Nord's 8 hours and the cement option only Sud's 4, with the
        ' ramps and production flags set in both calls.
        Assert.Equal(8.0, lavoro.CalcolaOreOperai(New lavoroOperai.opzioniReportOreOperai With {.coltivazione = True, .rampe = True, .sotto_talco = True}, Giorno, ultimo))
        Assert.Equal(4.0, lavoro.CalcolaOreOperai(New lavoroOperai.opzioniReportOreOperai With {.coltivazione = True, .rampe = True, .sotto_cemento = True}, Giorno, ultimo))

        ' The rows come back keyed by their own hours-row id, which is why the indices here are 1
        ' and 2.
        Dim righe = lavoro.CaricaDati(1)
        Assert.Equal({6.0, 2.0}, {righe(1).ore, righe(2).ore})
        Assert.Equal("1003", righe(2).matricola)
    End Sub

    <Fact>
    Public Sub Indennita_AssignListAndDeleteAShiftLeadersAllowancesOfADay()
        Dati.Prepara()
        ' Row 3 is inactive, so the list holds only the other two, in order of description.
        TestDb.Esegui("insert into indennita (id, descrizione, attivo) values (1, 'Trasferta', 1), (2, 'Disagio', 1), (3, 'Dismessa', 0)")
        Dim indennita As New indennita

        Assert.Equal({"Disagio", "Trasferta"}, indennita.GetIndennita().Select(Function(i) i.descrizione))
        ' Two by 1001 on the day (one at 14:30), one by another shift leader and one on the next day.
        Dim assegna = Sub(id As Integer, operaio As String, capoturno As String, data As Date) indennita.AssegnaIndennita(New indennita.recordIndennitaAssegnata With {
            .idIndennita = id, .matricolaOperaio = operaio, .matricolaCapoturno = capoturno, .numeroIndennita = 1, .dataInserimento = data, .noteIndennita = "nota"})
        assegna(1, "1003", "1001", Giorno.AddHours(14.5)) : assegna(2, "1002", "1001", Giorno)
        assegna(1, "1002", "1003", Giorno) : assegna(1, "1002", "1001", Giorno.AddDays(1))

        ' For shift leader 1001 on the day, the 14:30 assignment still counts as that day. The
        ' rows by 1003 and on the next day are left out, so two rows remain, Bianchi before Verdi.
        Dim elenco = indennita.GetIndennitaAssegnateDT(Giorno, "1001")
        Assert.Equal({"Bianchi Disagio nota", "Verdi Trasferta nota"}, elenco.Rows.Cast(Of DataRow).Select(Function(r) r("Cognome") & " " & r("Indennità") & " " & r("Note")))
        ' Column 0 of the row holds the id of the assignment, which here is Bianchi's.
        indennita.EliminaIndennitaAssegnataById(elenco.Rows(0)(0))
        Assert.Equal({"Verdi"}, indennita.GetIndennitaAssegnateDT(Giorno, "1001").Rows.Cast(Of DataRow).Select(Function(r) r("Cognome")))
        ' Four assignments less the one deleted: the rows of other leaders and other days stay.
        Assert.Equal(3, TestDb.Leggi("select id from indennita_assegnate").Rows.Count)
    End Sub

End Class
