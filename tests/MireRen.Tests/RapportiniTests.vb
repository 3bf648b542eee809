Imports System.IO

''' <summary>
''' The reports' lists and what is read from them: transported material and stock, machine hours,
''' the report headers with their explosive and material lists, and materials consumption.
''' </summary>
Public Class RapportiniTests

    <Fact>
    Public Sub Trasportato_RicalcolaStock_CarriesTheStockDayByDayFromTheLastFixedDay()
        Dati.Prepara()
        Dim fisso = Giorno.AddDays(-3), giorni = {fisso, fisso.AddDays(1), fisso.AddDays(2), fisso.AddDays(3)}
        ' 20 t produced on the day after the fixed one (which has no row yet), 70 t on the next.
        Dati.Rapportino(1, giorni(1), 1, 1, True) : Dati.Estrazione(1, 4, 0, 0, 0)
        Dati.Rapportino(2, giorni(2), 1, 1, True) : Dati.Estrazione(2, 14, 0, 0, 0)
        Dim trasportato As New Trasportato
        ' The fixed stock, then the transport of the last day written before that of the day before it.
        For Each riga In {New Trasportato.RecordTrasportato With {.giorno = fisso, .stockNord = 100, .stockSud = 50, .fisso = True},
                          New Trasportato.RecordTrasportato With {.giorno = giorni(3), .traspNord = 5},
                          New Trasportato.RecordTrasportato With {.giorno = giorni(2), .traspNord = 10}}
            riga.id = trasportato.getMaxId()
            trasportato.InserisciRecord(riga)
        Next

        trasportato.RicalcolaStock(giorni(2))

        Dim letti = trasportato.LeggiDati(fisso, giorni(3))
        Assert.Equal(4, letti.Count)
        Assert.Equal({100.0, 120.0, 180.0, 175.0}, giorni.Select(Function(g) CDbl(letti(g).stockNord)))
        Assert.Equal({0.0, 20.0, 70.0, 0.0}, giorni.Select(Function(g) CDbl(letti(g).prodNord)))
        Assert.Equal(50.0, letti(giorni(3)).stockSud)
        Dim totale = trasportato.TotaleTrasportato(giorni(1), giorni(3))
        Assert.Equal({15.0, 175.0, 225.0}, {totale.traspNord, totale.stockNord, totale.stockTot})
    End Sub

    <Fact>
    Public Sub UtilizzoMacchine_HoursOfLoadersTrucksAndMachinesPerWorkType()
        Dati.Prepara()
        ' Production under talc: loader 3 h, pump 2 h; backfill under cement: truck 4 h, pump 1.5 h on an activity.
        Dati.Rapportino(1, Giorno, 1, 1, True) : Dati.Estrazione(1, 4, 0, 0, 0)
        Dati.Rapportino(2, Giorno, 1, 2, False) : Dati.Viaggi(2, 3)
        Dati.Rapportino(3, Giorno, 2, 1, True)
        TestDb.Esegui("insert into AttivitaMacchine (FK_Macchina, Descrizione, Attivo) values (24, 'Getto', 1)")
        Dim attivita = CInt(TestDb.Leggi("select Id from AttivitaMacchine").Rows(0)(0))
        TestDb.Esegui("insert into utilizzo_macchine (id, rapportino, macchina, ore, FK_Attivita) values (1, 1, 24, 2, NULL), (2, 2, 24, 1.5, @p0)", attivita)
        Dim macchine As New UtilizzoMacchine
        Dim coltivazione As New UtilizzoMacchine.opzioniOreMacchine With {.coltivazione = True}
        Dim ripiena As New UtilizzoMacchine.opzioniOreMacchine With {.ripiena = True}

        Assert.Equal(3.0, macchine.CaricaOrePale(coltivazione, Giorno, Giorno)("Pala").oreSottoTalco)
        Assert.Empty(macchine.CaricaOrePale(ripiena, Giorno, Giorno))
        Dim camion As UtilizzoMacchine.oreMacchina = macchine.CaricaOreMezzi(ripiena, Giorno, Giorno)("Camion ripiena")
        Assert.Equal({0.0, 4.0}, {camion.oreSottoTalco, camion.oreSottoCemento})
        Dim pompa = macchine.CaricaOreMacchine(New UtilizzoMacchine.opzioniOreMacchine With {.coltivazione = True, .ripiena = True}, Giorno, Giorno)("Pompa CIFA")
        Assert.Equal({2.0, 1.5}, {pompa.oreSottoTalco, pompa.oreSottoCemento})

        Dim uso As UtilizzoMacchine.recordUtilizzoMacchine = macchine.CaricaDati(2)(2)
        Assert.Equal(New Object() {"Pompa CIFA", 1.5, attivita}, {uso.descMacchina, uso.ore, uso.idAttivita})
        Assert.Null(macchine.CaricaDati(1)(1).idAttivita)
        Assert.Equal({True, False}, {macchine.pompaCifaCaricata(1), macchine.pompaCifaCaricata(3)})
    End Sub

    <Fact>
    Public Sub Rapportini_LoadModifyAndDeleteAReportWithItsLists()
        Dati.Prepara()
        ' (10 + 2 + 80% of 5) × 5 t = 80 t and 1 × 5 t of waste; each list has one row.
        Dati.Rapportino(1, Giorno, 1, 1, True) : Dati.Estrazione(1, 10, 5, 2, 1)
        Dati.Ore(1, 1, "1002", 8) : Dati.Viaggi(1, 2)
        TestDb.Esegui("insert into utilizzo_esplosivo (id, rapportino, esplosivo, quantita) values (1, 1, 1, 3.5)")
        TestDb.Esegui("insert into utilizzo_materiale (id, rapportino, materiale, quantita) values (1, 1, 1, 7)")
        TestDb.Esegui("insert into utilizzo_macchine (id, rapportino, macchina, ore) values (1, 1, 24, 2)")
        TestDb.Esegui("insert into attivita_rapportino (FK_Rapportino, DescrizioneAttivita) values (1, @p0)", "Scavo")
        Dati.Rapportino(2, Giorno.AddDays(1), 1, 1, True)
        Dim rapportini As New rapportini

        Dim elenco = rapportini.CaricaDati(Giorno, Giorno)
        Assert.Equal(1, elenco.Count)
        Dim rapportino As rapportini.rapportino = elenco(1)
        Assert.Equal({"PRIMO TURNO", "Rossi Mario", "Nord", "Coltivazione"}, {rapportino.turno, rapportino.nominativoCapoturno, rapportino.descCantiere, rapportino.descLavoro})
        Assert.Equal({80.0, 5.0}, {rapportino.totProduzione, rapportino.totSterile})
        Dim esplosivo As UtilizzoEsplosivo.recordUtilizzoEsplosivo = New UtilizzoEsplosivo().CaricaDati(1)(1)
        Assert.Equal(New Object() {"Emulsione", 3.5}, {esplosivo.descEsplosivo, esplosivo.quantita})
        Dim materiale As UtilizzoMateriali.recordUtilizzoMateriali = New UtilizzoMateriali().CaricaDati(1)(1)
        Assert.Equal(New Object() {"Bulloni", "pz", 7.0}, {materiale.descMateriale, materiale.unita, materiale.quantita})

        rapportino.dettaglioTurno = "Notte"
        rapportino.oreTot = 7.5
        rapportini.Modifica(rapportino)
        Assert.Equal(New Object() {1, 1, 1, "Notte", 7.5}, TestDb.Leggi("select turno, cantiere, lavoro, dettaglio_turno, ore_tot from rapportino where id = 1").Rows(0).ItemArray)

        rapportini.Elimina(rapportino)
        Assert.Equal({2}, TestDb.Leggi("select id from rapportino").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
        For Each tabella In {"cdc_operai", "estrazione", "ripiena", "utilizzo_esplosivo", "utilizzo_macchine", "utilizzo_materiale", "attivita_rapportino"}
            Assert.Equal(0, TestDb.Leggi("select * from " & tabella).Rows.Count)
        Next
    End Sub

    ''' <summary>
    ''' With an empty instance (a default SQL Server instance) the data layers that utils sets up
    ''' reach the server by its host alone, as utils' own connection does. The settings are read once
    ''' per application domain, so utils runs in one whose configuration has no instance.
    ''' </summary>
    <Fact>
    Public Sub Utils_WithoutAnInstanceTheDataLayersReachTheServer()
        Dati.Prepara()
        Dati.Rapportino(1, Giorno, 1, 1, True)
        Dim configurazione As String = Path.GetTempFileName()
        File.WriteAllText(configurazione, File.ReadAllText(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile).Replace("SQLEXPRESS", ""))
        Dim dominio = AppDomain.CreateDomain("SenzaIstanza", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = configurazione})
        Try
            dominio.DoCallBack(AddressOf ContaIRapportiniConIlDataLayer)
        Finally
            AppDomain.Unload(dominio)
            File.Delete(configurazione)
        End Try
    End Sub

    Private Shared Sub ContaIRapportiniConIlDataLayer()
        EntityFrameworkResources.Resolver.Register()
        Dim senzaIstanza As New utils
        Using produzione = LinqDataAccess.LinqDALGlobals.Instance.GetNewProduzioneDataContext()
            Assert.Equal(1, produzione.rapportino.Count())
        End Using
    End Sub

    <Fact>
    Public Sub Materiali_VerificaConsumi_ReadsAvailabilityAndCostFromTheStockWorkbook()
        Dati.Prepara()
        ' Cement is used by the 25 kg bag; the use on the next day is out of the range.
        TestDb.Esegui("insert into materiale (id, descrizione, posizione, preparazione, coltivazione, ripiena, attivo, peso) values (2, 'Cemento', 2, 0, 0, 1, 1, 25)")
        Dati.Rapportino(1, Giorno, 1, 1, True)
        Dati.Rapportino(2, Giorno.AddDays(1), 1, 1, True)
        TestDb.Esegui("insert into utilizzo_materiale (id, rapportino, materiale, quantita) values (1, 1, 1, 3), (2, 1, 2, 4), (3, 2, 2, 100)")
        ' The stock workbook: a heading, then description, kind of figure and figure in columns 2 to 4.
        Dim foglio = Path.GetTempFileName()
        File.WriteAllLines(foglio, {"Stock", "x|Cemento|Qty|500", "x|Cemento|Cost|2", "x| Bulloni |Qty|40", "x|Altro|Qty|1"}.Select(Function(r) r.Replace("|", vbTab)))

        Dim consumi = New Materiali().VerificaConsumi(Giorno, Giorno, foglio, 2, 3, 4)
        File.Delete(foglio)

        Assert.Equal(2, consumi.Count)
        Assert.Equal({100.0, 500.0, 2.0, 200.0}, {consumi("Cemento").consumi, consumi("Cemento").disponibilita, consumi("Cemento").costo, consumi("Cemento").costoConsumato})
        Assert.Equal({3.0, 40.0, 0.0}, {consumi("Bulloni").consumi, consumi("Bulloni").disponibilita, consumi("Bulloni").costo})
    End Sub

End Class
