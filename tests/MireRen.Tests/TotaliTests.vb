''' <summary>
''' The totals of production, waste and backfill over a range of days, the fuel split that rests on
''' them and the technical-report indices.
''' </summary>
Public Class TotaliTests

    <Fact>
    Public Sub Produzione_TotalsPerZoneLevelAndCostCentre_CountEveryZoneOfTheRangeOnly()
        Dati.Prepara()
        ' 5 t a bucket, 80% of grigio is talc: Nord (4 + 2 + 8) × 5 = 70, Est Sud on level 2 under
        ' cement (2 + 4) × 5 = 30, Est Nord (1 + 1) × 5 = 10; the next day is out of the range.
        Dati.Rapportino(1, Giorno, 1, 1, True) : Dati.Estrazione(1, 4, 10, 2, 0)
        Dati.Rapportino(2, Giorno, 3, 1, False) : Dati.Estrazione(2, 2, 5, 0, 0)
        Dati.Rapportino(3, Giorno, 4, 1, True) : Dati.Estrazione(3, 1, 0, 1, 0)
        Dati.Rapportino(4, Giorno.AddDays(1), 1, 1, True) : Dati.Estrazione(4, 100, 0, 0, 0)
        Dim produzione As New Produzione

        Dim totali = produzione.TotaleProduzione(Giorno, Giorno)
        Assert.Equal({70.0, 30.0, 10.0, 110.0, 35.0}, {totali.prodNordSottoTalco, totali.prodEstSudSottoCemento, totali.prodEstNordSottoTalco, totali.prodTotale, totali.bianco})
        Assert.Equal(125.0, produzione.TotaleProduzione(Giorno, Giorno, 100).prodTotale)
        Assert.Equal(30.0, produzione.TotaleProduzione(Giorno, Giorno, 0, 2).prodTotale)

        Dim dettaglio = produzione.TotaleProduzioneDettagliata(Giorno, Giorno)
        Assert.Equal({80.0, 30.0, 110.0, 15.0}, {dettaglio.totaleTalco.totSottoTalco, dettaglio.totaleTalco.totSottoCemento, dettaglio.totaleTalco.totale, dettaglio.sterileGrigio.totale})

        Dim perCdc = produzione.TotaleProduzionePerCdc(Giorno, Giorno)
        Assert.Equal(110.0, perCdc.Sum(Function(p) p.produzione), 6)
        Dim nord = perCdc.Single(Function(p) p.cantiere = "Nord")
        Assert.Equal({"C100", "S01", "Coltivazione"}, {nord.cdc, nord.subledger, nord.lavoro})
        Assert.Equal("n.s.", perCdc.Single(Function(p) p.cantiere = "Est Sud").desc_subledger)
        Assert.Equal(125.0, produzione.TotaleProduzionePerCdc(Giorno, Giorno, 100).Sum(Function(p) p.produzione), 6)

        ' May is slot 4 of the monthly arrays, per zone, level and site.
        Dim mesi = produzione.leggiDati(Giorno, Giorno)
        Assert.Equal(70.0, mesi.nord(1).cantieri(1).prodSottoTalco(4))
        Assert.Equal(20.0, mesi.nord(1).prodBianco(4))
        Assert.Equal(30.0, mesi.EstSud(2).cantieri(3).prodSottoCemento(4))
        Assert.Equal(10.0, mesi.EstNord(1).prodSottoTalco(4))
    End Sub

    <Fact>
    Public Sub Sterile_TotalsPerKindOfWorkZoneAndCostCentre()
        Dati.Prepara()
        ' Waste of 5 t buckets: production work in Nord 10 t, ramps in Sud (level 2) 20 t, maintenance in Est Nord 5 t.
        Dati.Rapportino(1, Giorno, 1, 1, True) : Dati.Estrazione(1, 0, 0, 0, 2)
        Dati.Rapportino(2, Giorno, 2, 3, False) : Dati.Estrazione(2, 0, 0, 0, 4)
        Dati.Rapportino(3, Giorno, 4, 5, True) : Dati.Estrazione(3, 0, 0, 0, 1)
        Dim sterile As New Sterile

        Dim totali = sterile.TotaleSterile(Giorno, Giorno)
        Assert.Equal({10.0, 5.0, 20.0, 5.0, 5.0}, {totali.coltivazioneNordSottoTalco, totali.talcosoNordSottoTalco, totali.scavoRampeSud, totali.manutenzioneEstNord, totali.altroSterile})
        Assert.Equal({10.0, 20.0, 5.0, 15.0, 20.0}, {totali.totaleNord, totali.totaleSud, totali.totaleEstNord, totali.sottoTalco, totali.sottoCemento})
        Dim livello2 = sterile.TotaleSterile(Giorno, Giorno, 2)
        Assert.Equal({0.0, 20.0}, {livello2.totaleNord, livello2.totaleSud})

        Dim rampe = sterile.TotaleSterilePerCdc(Giorno, Giorno).Single()
        Assert.Equal({"C300", "", "Rampe", "Sud"}, {rampe.cdc, rampe.subledger, rampe.lavoro, rampe.cantiere})
        Assert.Equal(20.0, rampe.sterile)

        Dim mesi = sterile.LeggiDatiSterile(Giorno, Giorno)
        Assert.Equal(10.0, mesi.nord(1).cantieri(1).sterileColtivazione(4))
        Assert.Equal(20.0, mesi.sud(2).sterileScavoRampe(4))
        Assert.Equal(5.0, mesi.EstNord(1).cantieri(4).sterileManutenzioneMiniera(4))
    End Sub

    <Fact>
    Public Sub Ripiena_SquareMetresOfBackfillAndBattutiWork()
        Dati.Prepara()
        ' 8 m² a trip: backfill in Nord 24 m², battuti in Sud (level 2) 16 m²; trips on production
        ' work and on the next day do not count.
        Dati.Rapportino(1, Giorno, 1, 2, True) : Dati.Viaggi(1, 3)
        Dati.Rapportino(2, Giorno, 2, 4, True) : Dati.Viaggi(2, 2)
        Dati.Rapportino(3, Giorno, 1, 1, True) : Dati.Viaggi(3, 5)
        Dati.Rapportino(4, Giorno.AddDays(1), 1, 2, True) : Dati.Viaggi(4, 10)
        Dim ripiena As New datiRipiena

        Dim totali = ripiena.TotaleRipiena(Giorno, Giorno)
        Assert.Equal({24.0, 0.0, 0.0, 16.0}, {totali.ripienaNord, totali.battutiNord, totali.ripienaSud, totali.battutiSud})
        Dim livello2 = ripiena.TotaleRipiena(Giorno, Giorno, 2)
        Assert.Equal({0.0, 16.0}, {livello2.ripienaNord, livello2.battutiSud})

        Dim perCdc = ripiena.TotaleRipienaPerCdc(Giorno, Giorno)
        Dim nord = perCdc.Single(Function(r) r.cantiere = "Nord")
        Assert.Equal({"C200", "Ripiena", "S01", "Ripiena"}, {nord.cdc, nord.desc_cdc, nord.subledger, nord.lavoro})
        Dim sud = perCdc.Single(Function(r) r.cantiere = "Sud")
        Assert.Equal({"", "n.s.", ""}, {sud.cdc, sud.desc_cdc, sud.subledger})
        Assert.Equal({24.0, 16.0}, {nord.ripiena, sud.ripiena})

        Dim righe = New Ripiena().CaricaDati(1)
        Assert.Equal("Camion ripiena", righe(1).descMezzo)
        Assert.Equal({4.0, 3.0, 24.0}, {righe(1).ore, righe(1).viaggi, righe(1).mqRipiena})
    End Sub

    <Fact>
    Public Sub GasolioPerCdc_SplitsTheFuelByTheThresholdsReached()
        Dati.Prepara()
        ' 1000 litres; 20 t of ramp waste (C300, Sud without subledger), 24 m² of backfill (C200,
        ' Nord) and 70 t of production (C100, Nord).
        Dati.Rapportino(1, Giorno, 1, 1, True) : Dati.Estrazione(1, 4, 10, 2, 0)
        Dati.Rapportino(2, Giorno, 2, 3, False) : Dati.Estrazione(2, 0, 0, 0, 4)
        Dati.Rapportino(3, Giorno, 1, 2, True) : Dati.Viaggi(3, 3)
        TestDb.Esegui("insert into consumi_gasolio (data, litri) values (@p0, 600), (@p0, 400)", Giorno)
        TestDb.Esegui("insert into impostazioni_gasolio values (1, 0, 10, 0, 20, 0, 10, 0, 50)")

        ' Both below their first threshold: everything to production.
        Assert.Equal({0.0, 0.0, 1000.0}, Litri(30, 40, 30, 40))
        ' Both past the first threshold: 10% to the ramps, 10% of the rest to backfill.
        Assert.Equal({100.0, 90.0, 810.0}, Litri(10, 100, 10, 100))
        ' Exactly at the first threshold counts as reaching it.
        Assert.Equal({100.0, 90.0, 810.0}, Litri(20, 100, 24, 100))
        ' Both past the second threshold: 20% to the ramps, 50% of the rest to backfill.
        Assert.Equal({200.0, 400.0, 400.0}, Litri(10, 20, 10, 24))
    End Sub

    ''' <summary>
    ''' Sets the thresholds and returns the litres of the ramps, of the backfill and of production.
    ''' </summary>
    Private Function Litri(ByVal minScavo1 As Double, ByVal minScavo2 As Double, ByVal minRipiena1 As Double, ByVal minRipiena2 As Double) As Double()
        TestDb.Esegui("update impostazioni_gasolio set min_scavo1 = @p0, min_scavo2 = @p1, min_ripiena1 = @p2, min_ripiena2 = @p3", minScavo1, minScavo2, minRipiena1, minRipiena2)
        Dim gasolio = New ConsumiGasolio().GasolioPerCdc(Giorno, Giorno)
        Return {"C300|", "C200|S01", "C100|S01"}.Select(
            Function(chiave)
                Dim parti = chiave.Split("|"c)
                If Not gasolio.ContainsKey(parti(0)) Then Return 0.0
                Return Math.Round(CDbl(gasolio(parti(0)).dettagliGasolioCdc(parti(1)).gasolio), 6)
            End Function).ToArray
    End Function

    <Fact>
    Public Sub RapportoTecnico_IndicesPerTonneOfRampsPerSquareMetreOfBackfillAndPerTonneOfProduction()
        Dati.Prepara()
        ' All under talc: production 70 t in Nord, ramps 20 t in Sud, backfill 24 m² in Nord,
        ' battuti 16 m² in Sud; with each report's hours, explosive and material.
        Dati.Rapportino(1, Giorno, 1, 1, True) : Dati.Estrazione(1, 4, 10, 2, 0)
        Dati.Rapportino(2, Giorno, 2, 3, True) : Dati.Estrazione(2, 0, 0, 0, 4)
        Dati.Rapportino(3, Giorno, 1, 2, True) : Dati.Viaggi(3, 3)
        Dati.Rapportino(4, Giorno, 2, 4, True) : Dati.Viaggi(4, 2)
        Dim consumi = {{14, 7, 35}, {10, 4, 2}, {12, 6, 48}, {28, 2, 8}}
        For r = 1 To 4
            Dati.Ore(r, r, "1002", consumi(r - 1, 0))
            TestDb.Esegui("insert into utilizzo_esplosivo (id, rapportino, esplosivo, quantita) values (@p0, @p0, 1, @p1)", r, consumi(r - 1, 1))
            TestDb.Esegui("insert into utilizzo_materiale (id, rapportino, materiale, quantita) values (@p0, @p0, 1, @p1)", r, consumi(r - 1, 2))
        Next
        Dim rapporto As New RapportoTecnico
        Dim talco As New RapportoTecnico.parametriGenericiIndice With {.dataInizio = Giorno, .dataFine = Giorno, .sottoTalco = True}
        Dim soloColtivazione As New RapportoTecnico.parametriSpecificiProduzione

        Assert.Equal({0.5, 0.2, 0.1}, {rapporto.operaiPerTonsScavo(talco), rapporto.esplosivoPerTonsScavo(1, talco), rapporto.materialePerTonsScavo(1, talco)})
        Assert.Equal({0.5, 0.25, 2.0}, {rapporto.operaiPerMqRipiena(talco, False), rapporto.esplosivoPerMqRipiena(1, talco, False), rapporto.materialePerMqRipiena(1, talco, False)})
        Assert.Equal({1.0, 0.2, 1.4}, {rapporto.operaiPerMqRipiena(talco, True), rapporto.esplosivoPerMqRipiena(1, talco, True), rapporto.materialePerMqRipiena(1, talco, True)})
        Assert.Equal({0.2, 0.1, 0.5}, {rapporto.operaiPerTonnProduzione(talco, soloColtivazione), rapporto.esplosivoPerTonnProduzione(1, talco, soloColtivazione),
                                       rapporto.materialePerTonnProduzione(1, talco, soloColtivazione)})
        ' Tout-venant: the waste of the ramps joins the tonnes produced.
        Assert.Equal(14 / 90, rapporto.operaiPerTonnProduzione(talco, New RapportoTecnico.parametriSpecificiProduzione With {.tousVenent = True}), 6)
        ' No report under cement alone.
        Assert.Equal(0.0, rapporto.operaiPerTonsScavo(New RapportoTecnico.parametriGenericiIndice With {.dataInizio = Giorno, .dataFine = Giorno, .sottoCemento = True}))
    End Sub

End Class
