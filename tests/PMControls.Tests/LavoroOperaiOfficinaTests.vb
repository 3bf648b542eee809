Imports MireRen

Public Class LavoroOperaiOfficinaTests

    <Fact>
    Public Sub Officina_InserisceRiapreAggiornaEdEliminaLeOreDellIntervento()
        Schede.Prepara()
        TestDb.Esegui("insert into ore_operai_officina (id, data, matricola, intervento, ore) values (4, @p0, @p1, 6, 1)", Giorno, "10")
        Dim nuova As New lavoroOperaiOfficina("10", "Rossi", "Mario", Giorno, 7, 8, True)
        Using New Ospite(nuova)
            ' The first save, with the hours not yet set, returns -2 and writes nothing; the
            ' second save then adds row 5 after the existing row 4.
            Assert.Equal(-2, nuova.SalvaDati())
            nuova.nudOre.Value = 2.5D
            nuova.SalvaDati()
        End Using
        ' Righe joins each row's columns with "|".
        Assert.Equal({"4|10|6|1", "5|10|7|2.5"}, Righe("select id, matricola, intervento, ore from ore_operai_officina order by id"))

        ' As the example does: the intervention's stored hours, with its day (the list leaves it out), shown again and changed.
        Dim registrate = New OreOperaiOfficina().getOreOperaiOfficinaByIntervento(7).Single
        ' The list returned for the intervention leaves the day out, so it is put back before the
        ' card is reopened.
        registrate.data = Giorno
        Dim riaperta As New lavoroOperaiOfficina(registrate)
        Dim eliminata As String = Nothing
        ' The handler records the worker number the card raises when it is deleted.
        AddHandler riaperta.ControlloEliminato, Sub(s, matricola) eliminata = matricola
        Using ospite As New Ospite(riaperta)
            Assert.Equal(2.5D, riaperta.nudOre.Value)
            riaperta.nudOre.Value = 3D
            riaperta.SalvaDati()
            ' Saving the reopened card changes row 5 in place rather than adding a new one; row 4,
            ' on intervention 6, is left alone.
            Assert.Equal({"4|1", "5|3"}, Righe("select id, ore from ore_operai_officina order by id"))
            ' The queued Yes answers the confirmation that the delete button asks for.
            ospite.Risposte.Enqueue(DialogResult.Yes)
            riaperta.cmdEliminaControllo.PerformClick()
        End Using
        Assert.Equal("10", eliminata)
        Assert.Equal({"4|1"}, Righe("select id, ore from ore_operai_officina"))

        ' The workers' card in workshop mode deletes its workshop row too, not the report's row with that id.
        TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (4, @p0, 19, @p1, 5, 1, 85)", Giorno, "10")
        Dim altra = New OreOperaiOfficina().getOreOperaiOfficinaByIntervento(6).Single
        altra.data = Giorno
        Dim officina As New lavoroOperai(altra)
        Using ospite As New Ospite(officina)
            ospite.Risposte.Enqueue(DialogResult.Yes)
            officina.cmdEliminaControllo.PerformClick()
        End Using
        Assert.Empty(Righe("select id from ore_operai_officina"))
        Assert.Equal({"4"}, Righe("select id from cdc_operai"))
    End Sub

    <Fact>
    Public Sub Rapportino_ScriveOreERumore_AggiornaLaPresenza_LeMostraDiNuovoEdEliminaLaRiga()
        Schede.Prepara()
        TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (3, @p0, 19, @p1, 5, 4, 85)", Giorno, "10")
        Dim nuova As New lavoroOperaiOfficina("10", "Rossi", "Mario", Giorno, 5)
        Using New Ospite(nuova)
            nuova.nudOre.Value = 1.5D
            nuova.cmbRumore.SelectedItem = "89.5"
            ' Save returns the id of the new row, 4, which follows the existing 3.
            Assert.Equal(4, nuova.SalvaDati())
        End Using
        Assert.Equal({"3|4|85", "4|1.5|89.5"}, Righe("select id, ore, db from cdc_operai order by id"))
        ' The presence's total becomes the existing 4 hours plus the new 1.5.
        Assert.Equal({"5.5"}, Righe("select ore_tot from presenza"))

        ' A workshop row with the same id is not the card's row.
        TestDb.Esegui("insert into ore_operai_officina (id, data, matricola, intervento, ore) values (4, @p0, @p1, 7, 2)", Giorno, "10")
        ' Reopening by id 4 and day loads the report row with 1.5 hours, not the workshop row with
        ' 2.
        Dim riaperta As New lavoroOperaiOfficina(4, Giorno)
        Using ospite As New Ospite(riaperta)
            Assert.Equal(1.5D, riaperta.nudOre.Value)
            Assert.Equal("89.5", riaperta.cmbRumore.Text)
            ospite.Risposte.Enqueue(DialogResult.Yes)
            riaperta.cmdEliminaControllo.PerformClick()
        End Using
        Assert.Equal({"3"}, Righe("select id from cdc_operai"))
        Assert.Equal({"4"}, Righe("select id from ore_operai_officina"))
        ' After the deletion the presence total falls back to 4.
        Assert.Equal({"4"}, Righe("select ore_tot from presenza"))
    End Sub

    <Fact>
    Public Sub Rapportino_InserimentoFallito_RestituisceMenoUno()
        Schede.Prepara()
        ' Report 99 does not exist, so the insert fails: save returns -1 and shows the error
        ' message.
        Dim scheda As New lavoroOperaiOfficina("10", "Rossi", "Mario", Giorno, 99)
        Using ospite As New Ospite(scheda)
            scheda.nudOre.Value = 2D
            Assert.Equal(-1, scheda.SalvaDati())
            Assert.Equal({"Errore|lavoroOperai - InserimentoDati - Errore esecuzione sql"}, ospite.Messaggi)
            Assert.Empty(Righe("select id from cdc_operai"))
            ' Once the report exists, saving again writes the row.
            TestDb.Esegui("update rapportino set id = 99 where id = 5")
            ' Once report 5 has become 99, the same card's save returns 1, the id of the first row
            ' in the emptied table.
            Assert.Equal(1, scheda.SalvaDati())
        End Using
        Assert.Equal({"1|99"}, Righe("select id, rapportino from cdc_operai"))
    End Sub

End Class
