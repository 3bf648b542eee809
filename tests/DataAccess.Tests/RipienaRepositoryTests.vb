Imports LinqDataAccess
Imports LinqDataAccess.Produzione.Repository

Public Class RipienaRepositoryTests

    <Fact>
    Public Sub CheckMaterialiAutomaticiRipiena_RunTwice_UpdatesRowsInsteadOfDoublingThem()
        Dati.Prepara()
        Dati.InserisciRapportino(10, 1, 1)
        TestDb.Esegui("insert into ripiena (id, rapportino, mezzo, ore, viaggi) values (5, 10, 38, 2, 3)")
        TestDb.Esegui("insert into utilizzo_materiale (id, rapportino, materiale, quantita) values (20, 10, 4, 7)")
        ' As DatiRipiena does: one context for the form, a call each time the plant card is saved.
        Dim db = LinqDALGlobals.Instance.GetNewProduzioneDataContext()
        Dim repository As New RipienaRepository

        repository.CheckMaterialiAutomaticiRipiena(db, 10, 5, 3)
        repository.CheckMaterialiAutomaticiRipiena(db, 10, 5, 4)

        ' 4 cycles of 10 m³: 2.5 per m³ of its own, the work's 0.2 of cement and 0.01 of fluidifier.
        Dim righe = TestDb.Leggi("select id, materiale, quantita from utilizzo_materiale where rapportino = @p0 order by materiale", 10)
        Assert.Equal({1, 2, 3, 4}, righe.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("materiale"))).ToArray)
        Assert.Equal(100, CDbl(righe.Rows(0)("quantita")), 6)
        Assert.Equal(8, CDbl(righe.Rows(1)("quantita")), 6)
        Assert.Equal(0.4, CDbl(righe.Rows(2)("quantita")), 6)
        Assert.Equal(7, CDbl(righe.Rows(3)("quantita")), 6)
        Assert.Equal({21, 22, 23}, righe.Rows.Cast(Of DataRow).Take(3).Select(Function(r) CInt(r("id"))).OrderBy(Function(i) i).ToArray)
    End Sub

End Class
