Imports MireRen

''' <summary>
''' Tests the material card in workshop mode: inserting, reopening, updating and deleting an
''' intervention's consumption in UtilizzoMaterialeOfficina.
''' </summary>
Public Class UtilizzoMaterialeTests

    <Fact>
    Public Sub Officina_InserisceRiapreAggiornaEdEliminaIlConsumoDellIntervento()
        Schede.Prepara()
        TestDb.Esegui("insert into materiale (id, descrizione, posizione, preparazione, coltivazione, ripiena, officina, attivo, codice_magazzino) " &
                      "values (8, @p0, 1, 0, 0, 0, 1, 1, @p1)", "Filtri", "M008")
        ' Row 2 belongs to another intervention. The new row takes id 3, and row 2 must stay
        ' unchanged.
        TestDb.Esegui("insert into UtilizzoMaterialeOfficina (id, id_materiale, intervento, quantita) values (2, 8, 6, 1)")
        Dim nuova As New utilizzoMateriale(7, 0, 8, "Filtri", Giorno, True)
        Using New Ospite(nuova)
            ' Index 3 of the quantity list writes a quantity of 3, as the row check below shows.
            nuova.cmbQuantita.SelectedIndex = 3
            ' In workshop mode, a successful save returns 0.
            Assert.Equal(0, nuova.SalvaDati())
        End Using
        Assert.Equal({"2|8|6|1", "3|8|7|3"}, Righe("select id, id_materiale, intervento, quantita from UtilizzoMaterialeOfficina order by id"))

        ' As the example does: the intervention's stored consumption, shown again and changed.
        Dim consumo = New UtilizzoMaterialeOfficina().getUtilizzoMaterialiByIntervento(7).Single
        Dim riaperta As New utilizzoMateriale(consumo.id, 7, 0, consumo.id_materiale, consumo.descMateriale, Giorno, CInt(consumo.quantita), True)
        Dim eliminata As Boolean
        AddHandler riaperta.ControlloEliminato, Sub(s, scheda) eliminata = True
        Using New Ospite(riaperta)
            Assert.Equal("3", riaperta.cmbQuantita.Text)
            riaperta.cmbQuantita.SelectedIndex = 5
            Assert.Equal(0, riaperta.SalvaDati())
            Assert.Equal({"2|1", "3|5"}, Righe("select id, quantita from UtilizzoMaterialeOfficina order by id"))
            ' No answer is queued, so Ospite answers OK, and that is enough for the delete to go
            ' ahead.
            riaperta.cmdEliminaControllo.PerformClick()
        End Using
        Assert.True(eliminata)
        Assert.Equal({"2|1"}, Righe("select id, quantita from UtilizzoMaterialeOfficina"))
    End Sub

End Class
