Imports System.Configuration
Imports System.IO
Imports FenlaRix._0
Imports PMControls

''' <summary>
''' The jobs after entry: editing the shift's reports (MODIFICA DATI), the summary printed from
''' DettagliRapportino, the shift's printouts (STAMPA RAPPORTINO) and the activity details. The
''' reports are inserted as the entry forms write them; printouts are read back from the Office
''' stand-in's print folder.
''' </summary>
Public Class ModificaEStampaRapportiniTests

    Private Shared ReadOnly Giorno As New Date(2026, 12, 14)

    ''' <summary>
    ''' A report of Rossi Mario on Giorno, sotto talco, as DatiLavoro writes it (ramp excavation
    ''' does not count sterile).
    ''' </summary>
    Private Shared Sub Rapportino(ByVal id As Integer, ByVal cantiere As Integer, ByVal lavoro As Integer, Optional ByVal turno As Integer = 1)
        TestDb.Esegui("insert into rapportino (id, data, settimana, turno, capoturno, cantiere, lavoro, coefficiente, ore_tot, sotto_talco, sotto_cemento, dettaglio_turno, sabato, conteggia_sterile, metri_avanzamento) " &
                      "values (@p0, @p1, 51, @p2, '10', @p3, @p4, 80, 0, 1, 0, '', 0, @p5, 0)", id, Giorno, turno, cantiere, lavoro, lavoro Mod 10 <> 3)
    End Sub

    ''' <summary>
    ''' One row of each kind on the report (child ids = report id): worker 11 for 4 hours, PALA 1,
    ''' Pompa CIFA, EMULSIONE, BULLONI and the backfill truck.
    ''' </summary>
    Private Shared Sub Righe(ByVal id As Integer)
        TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (@p0, @p1, 51, '11', @p0, 4, 85)", id, Giorno)
        TestDb.Esegui("insert into estrazione (id, rapportino, pala, ore, bianco, grigio, doc, sterile, sterile_talcoso, tonnellateBenna, coefficiente) values (@p0, @p0, 1, 2, 3, 4, 5, 1, 0, 10, 80)", id)
        TestDb.Esegui("insert into utilizzo_macchine (id, rapportino, macchina, ore) values (@p0, @p0, 24, 2)", id)
        TestDb.Esegui("insert into utilizzo_esplosivo (id, rapportino, esplosivo, quantita) values (@p0, @p0, 1, 5)", id)
        TestDb.Esegui("insert into utilizzo_materiale (id, rapportino, materiale, quantita) values (@p0, @p0, 1, 7)", id)
        TestDb.Esegui("insert into ripiena (id, rapportino, mezzo, ore, viaggi) values (@p0, @p0, 10, 3, 4)", id)
    End Sub

    ''' <summary>
    ''' From the base rows, runs the steps in the production menu of Giorno; the program must raise
    ''' no error of its own.
    ''' </summary>
    Private Shared Sub NelMenu(ByVal passi As Action(Of Programma))
        Sessione.Base()
        Using p As New Programma
            Sessione.AccediAlMenu(p, Giorno)
            passi(p)
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' MODIFICA DATI, then the list row, then DETTAGLI RAPPORTINO.
    ''' </summary>
    Private Shared Sub ApriDettagli(ByVal p As Programma, ByVal riga As Integer)
        p.Esegui(Sub()
                     Forms.frmMenuProduzione.cmdModifica.PerformClick()
                     Dim grd As DataGridView = Forms.RiepilogoRapportini.grdRapportini
                     grd.CurrentCell = grd.Rows(riga).Cells(1)
                     Forms.RiepilogoRapportini.cmdAvanti.PerformClick()
                 End Sub)
    End Sub

    Private Shared Function Tabella(ByVal modulo As Form, ByVal griglia As String) As DataTable
        Return DirectCast(DirectCast(modulo.Controls.Find(griglia, True)(0), DataGridView).DataSource, DataTable)
    End Function

    ''' <summary>
    ''' Opens a section of report 1 for editing, goes back through the menu and opens it again while
    ''' its form is still open, sets the value 6 on the one card and confirms: the details grid and
    ''' the database then hold 6.
    ''' </summary>
    Private Shared Sub Modifica(Of T As Control)(ByVal p As Programma, ByVal pulsante As String, ByVal modulo As Func(Of Form), ByVal imposta As Action(Of T),
                                                 ByVal griglia As String, ByVal colonna As String, ByVal sql As String)
        Dim apri As Action = Sub() DirectCast(Forms.DettagliRapportino.Controls.Find(pulsante, True)(0), Button).PerformClick()
        p.Esegui(apri)
        ApriDettagli(p, 0)
        p.Esegui(apri)
        p.Esegui(Sub()
                     Assert.True(modulo().Visible)
                     imposta(Schede(Of T)(modulo()).Single)
                     DirectCast(modulo().Controls.Find("cmdAvanti", True)(0), Button).PerformClick()
                     Assert.True(Forms.DettagliRapportino.Visible)
                     Assert.Equal(6.0, CDbl(Tabella(Forms.DettagliRapportino, griglia).Rows(0)(colonna)))
                 End Sub)
        Assert.Equal(6.0, CDbl(TestDb.Leggi(sql, 1).Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' The print-outs made so far, oldest first, each as its lines with trailing empty cells dropped.
    ''' </summary>
    Private Shared Function Stampe() As List(Of String())
        Dim cartella As String = ConfigurationManager.AppSettings("CartellaStampe")
        Return Directory.GetFiles(cartella).OrderBy(Function(f) f).Select(Function(f) File.ReadAllLines(f).Select(Function(l) l.TrimEnd(ControlChars.Tab)).ToArray).ToList
    End Function

    Private Shared Sub SvuotaStampe()
        Dim cartella As String = ConfigurationManager.AppSettings("CartellaStampe")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
    End Sub

    Private Shared Function Cella(ByVal foglio As String(), ByVal riga As Integer, ByVal colonna As Integer) As String
        Dim celle As String() = foglio(riga - 1).Split(ControlChars.Tab)
        Return If(colonna <= celle.Length, celle(colonna - 1), "")
    End Function

    ''' <summary>
    ''' The shift's reports are listed with hours and workers; DETTAGLI RAPPORTINO needs a row; each
    ''' MODIFICA DATI button edits its section of the report, also when its form is still open from
    ''' an earlier edit; trucks can be edited only on a backfill work.
    ''' </summary>
    <Fact>
    Public Sub ModificaDatiRapportino()
        NelMenu(Sub(p)
                    Rapportino(1, 1, 2)
                    Righe(1)
                    Rapportino(2, 1, 1)
                    TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (2, @p0, 51, '12', 2, 3, 85), (3, @p0, 51, '13', 2, 5, 85)", Giorno)
                    Rapportino(3, 1, 1, 2)

                    p.Esegui(Sub()
                                 Forms.frmMenuProduzione.cmdModifica.PerformClick()
                                 Dim elenco As DataTable = Tabella(Forms.RiepilogoRapportini, "grdRapportini")
                                 Assert.Equal({"RIPIENA 0|4|Bianchi Luca; ", "COLTIVAZIONE 0|8|Verdi Carlo; Neri Paolo; "},
                                              elenco.Rows.Cast(Of DataRow).Select(Function(r) r("lavoro") & "|" & r("oreTot") & "|" & r("operai")))
                                 Forms.RiepilogoRapportini.grdRapportini.ClearSelection()
                                 Forms.RiepilogoRapportini.cmdAvanti.PerformClick()
                             End Sub)
                    ApriDettagli(p, 0)
                    Modifica(Of lavoroOperai)(p, "cmdModificaPersonale", Function() Forms.frmOreOperai, Sub(s) s.cmbOre.SelectedItem = "6", "grdPersonale", "ore", "select ore from cdc_operai where rapportino = @p0")
                    Modifica(Of utilizzoPala)(p, "cmdModificaPale", Function() Forms.frmDatiPale, Sub(s) s.cmbOre.SelectedItem = 6.0, "grdPale", "ore", "select ore from estrazione where rapportino = @p0")
                    Modifica(Of utilizzoMacchina)(p, "cmdModificaMacchine", Function() Forms.datiMacchine, Sub(s) s.cmbOre.SelectedItem = 6.0, "grdMacchine", "ore", "select ore from utilizzo_macchine where rapportino = @p0")
                    Modifica(Of utilizzoEsplosivo)(p, "cmdModificaEsplosivo", Function() Forms.datiEsplosivo, Sub(s) s.cmbQuantita.SelectedIndex = 6, "grdEsplosivo", "qta", "select quantita from utilizzo_esplosivo where rapportino = @p0")
                    Modifica(Of utilizzoMateriale)(p, "cmdModificaMateriali", Function() Forms.datiMateriale, Sub(s) s.cmbQuantita.SelectedIndex = 6, "grdMateriali", "qta", "select quantita from utilizzo_materiale where rapportino = @p0")
                    Modifica(Of ripiena)(p, "cmdModificaMezzi", Function() Forms.DatiRipiena, Sub(s) s.cmbViaggi.SelectedIndex = 6, "grdMezzi", "viaggi", "select viaggi from ripiena where rapportino = @p0")
                    ApriDettagli(p, 1)
                    p.Esegui(Sub() Forms.DettagliRapportino.cmdModificaMezzi.PerformClick())

                    Assert.Equal({"Impossibile proseguire|Selezionare un rapportino!",
                                  "Azione non consentita|Il tipo di lavoro non è ripiena, impossibile modificare i mezzi da ripiena!"}, p.Messaggi)
                End Sub)
    End Sub

    ''' <summary>
    ''' A report that already holds six workers opens for editing with them counted, so a seventh
    ''' card cannot be added; its workers are not offered again.
    ''' </summary>
    <Fact>
    Public Sub ModificaPersonaleContaGliOperaiDelRapportino()
        NelMenu(Sub(p)
                    Rapportino(1, 1, 1)
                    For id = 1 To 6
                        TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (@p0, @p1, 51, @p2, 1, 1, 85)", id, Giorno, CStr(11 + id Mod 2))
                    Next
                    ApriDettagli(p, 0)
                    p.Esegui(Sub()
                                 Forms.DettagliRapportino.cmdModificaPersonale.PerformClick()
                                 Assert.Equal({"13  -  Neri Paolo"}, Forms.frmOreOperai.cmbOperai.Items.Cast(Of String))
                                 Forms.frmOreOperai.cmbOperai.SelectedIndex = 0
                                 Forms.frmOreOperai.cmdAggiungi.PerformClick()
                                 Assert.Equal(6, Schede(Of lavoroOperai)(Forms.frmOreOperai).Count)
                             End Sub)
                    Assert.Equal({"Già inseriti 6 operai|Numero massimo di operai inseribili raggiunto"}, p.Messaggi)
                End Sub)
    End Sub

    ''' <summary>
    ''' A loader whose grey, doc and sterile counts are 0 opens for editing with those counts at 0,
    ''' so CONFERMA E PROCEDI computes its production and returns to the details; the counts stay 0.
    ''' </summary>
    <Fact>
    Public Sub ModificaPalaConConteggiAZero()
        NelMenu(Sub(p)
                    Rapportino(1, 1, 1)
                    Righe(1)
                    TestDb.Esegui("update estrazione set grigio = 0, doc = 0, sterile = 0")
                    ApriDettagli(p, 0)
                    Modifica(Of utilizzoPala)(p, "cmdModificaPale", Function() Forms.frmDatiPale, Sub(s) s.cmbOre.SelectedItem = 6.0, "grdPale", "ore", "select ore from estrazione where rapportino = @p0")
                    Assert.Equal({"3|0|0|0|0"}, TestDb.Righe("select bianco, grigio, doc, sterile, sterile_talcoso from estrazione"))
                End Sub)
    End Sub

    ''' <summary>
    ''' STAMPA RIEPILOGO prints the report's header and one section per kind of row.
    ''' </summary>
    <Fact>
    Public Sub StampaRiepilogo()
        SvuotaStampe()
        NelMenu(Sub(p)
                    Rapportino(1, 1, 2)
                    Righe(1)
                    ApriDettagli(p, 0)
                    p.Esegui(Sub() Forms.DettagliRapportino.cmdStampaRiepilogo.PerformClick())

                    Assert.Equal({"Riepilogo dati inseriti: 14/12/2026 - PRIMO TURNO - Rossi Mario", "",
                                  "Zona: Nord", "Cantiere: CANTIERE NORD", "Tipo cantiere: Sotto talco", "",
                                  "Riepilogo dati operai", "Operaio" & vbTab & "Ore" & vbTab & "dB", "Bianchi Luca" & vbTab & "4" & vbTab & "85", "", "",
                                  "Riepilogo dati pale", String.Join(vbTab, "Nome pala", "Ore", "T.B.", "T. Doc", "T. G.", "ST.", "ST. T."), String.Join(vbTab, "PALA 1", 2, 3, 5, 4, 1, 0), "", "",
                                  "Riepilogo dati macchine", "Nome macchina" & vbTab & "Ore", "Pompa CIFA" & vbTab & "2", "", "",
                                  "Riepilogo dati esplosivo", "Nome esplosivo" & vbTab & "Q.tà", "EMULSIONE" & vbTab & "5", "", "",
                                  "Riepilogo dati materiale", "Nome materiale" & vbTab & "Q.tà", "BULLONI" & vbTab & "7", "", "",
                                  "Riepilogo dati ripiena", String.Join(vbTab, "Mezzo", "Ore", "Viaggi", "MC/Viaggio"), String.Join(vbTab, "CAMION RIPIENA", 3, 4, 5)},
                                 Stampe.Single)
                    Assert.Empty(p.Messaggi)
                End Sub)
    End Sub

    ''' <summary>
    ''' STAMPA RAPPORTINO prints the backfill, production and ramp workbooks and the attendance and
    ''' activity document, then closes and shows the menu again. The GENERALE block writes doc and
    ''' grigio in the same columns as the other zones.
    ''' </summary>
    <Fact>
    Public Sub StampaRapportino()
        SvuotaStampe()
        ' The folder of the program's copies, c:\PI_TEMP: under Mono (MONO_IOMAP=all) c:/PI_TEMP in the current folder.
        Directory.CreateDirectory("c:\PI_TEMP".Replace("\"c, Path.DirectorySeparatorChar))
        NelMenu(Sub(p)
                    For Each r In {(1, 1, 1), (2, 3, 21), (3, 1, 2), (4, 1, 3)}
                        Rapportino(r.Item1, r.Item2, r.Item3)
                        Righe(r.Item1)
                    Next
                    TestDb.Esegui("update rapportino set metri_scavo = 12 where id = 4")
                    TestDb.Esegui("insert into attivita_rapportino (FK_Rapportino, DescrizioneAttivita, Generica) values (1, 'Abbattimento', 0)")

                    p.Esegui(Sub() Forms.frmMenuProduzione.Button13.PerformClick())
                    p.Attendi(Function() Not Aperta(Of formRapportino)() AndAlso Aperta(Of frmMenuProduzione)(), 60)

                    Dim fogli As List(Of String()) = Stampe()
                    Dim data As String = FormatDateTime(Giorno, DateFormat.LongDate)
                    Dim attese = {(0, 1, 6, data), (0, 1, 14, "PRIMO TURNO"), (0, 4, 9, "BULLONI"), (0, 6, 2, "RIPIENA 0"), (0, 6, 3, "CANTIERE NORD"),
                                  (0, 6, 4, "11"), (0, 6, 5, "4"), (0, 6, 6, "CAMION RIPIENA"), (0, 6, 7, "3"), (0, 6, 8, "4"), (0, 7, 6, "Pompa CIFA"),
                                  (0, 7, 7, "2"), (0, 6, 9, "7"), (0, 70, 3, "20"),
                                  (1, 1, 5, data), (1, 1, 15, "PRIMO TURNO - "), (1, 4, 16, "BULLONI"), (1, 7, 2, "COLTIVAZIONE 0"), (1, 7, 3, "CANTIERE NORD"),
                                  (1, 7, 4, "11"), (1, 7, 5, "4"), (1, 7, 6, "PALA 1"), (1, 7, 7, "2"), (1, 7, 11, "3"), (1, 7, 12, "5"), (1, 7, 13, "4"),
                                  (1, 7, 14, "1"), (1, 7, 15, "0"), (1, 8, 6, "Pompa CIFA"), (1, 8, 7, "2"), (1, 7, 8, "EMULSIONE"), (1, 7, 10, "5"),
                                  (1, 7, 16, "7"), (1, 55, 2, "COLTIVAZIONE 2"), (1, 55, 11, "3"), (1, 55, 12, "5"), (1, 55, 13, "4"), (1, 61, 3, "224,00"), (1, 62, 3, "244,00"),
                                  (2, 1, 7, data), (2, 1, 16, "PRIMO TURNO"), (2, 4, 9, "BULLONI"), (2, 5, 1, "SCAVO RAMPA 0"), (2, 5, 2, "11"), (2, 5, 3, "4"),
                                  (2, 5, 4, "PALA 1"), (2, 5, 5, "2"), (2, 5, 6, "1"), (2, 6, 4, "Pompa CIFA"), (2, 6, 5, "2"), (2, 5, 7, "EMULSIONE"),
                                  (2, 5, 8, "5"), (2, 5, 9, "7"), (2, 38, 2, "12,00")}
                    Assert.Equal(attese.Select(Function(a) a.Item4), attese.Select(Function(a) Cella(fogli(a.Item1), a.Item2, a.Item3)))
                    ' The attendance rows come in no set order.
                    Dim documento As String() = fogli(3)
                    Assert.Equal({"10" & vbTab & "Rossi Mario", "11" & vbTab & "Bianchi Luca", "12" & vbTab & "Verdi Carlo", "13" & vbTab & "Neri Paolo"}.Select(Function(r) r & vbTab & "PRESENTE PRODUZIONE"),
                                 documento.Skip(2).Take(4).OrderBy(Function(r) r))
                    Assert.Equal({"PRESENZE - PRIMO TURNO - 14/12/2026", String.Join(vbTab, "Mat.", "Nominativo", "Stato presenza"), "", "",
                                  "REPORT ATTIVITA' - PRIMO TURNO - 14/12/2026", "", "Cantiere" & vbTab & "CANTIERE NORD", "Lavoro" & vbTab & "COLTIVAZIONE 0",
                                  "Dettaglio operai" & vbTab & "11 Bianchi Luca (4 ore)", "Attività" & vbTab & "Abbattimento"}, documento.Take(2).Concat(documento.Skip(6)))
                    Assert.Equal(4, fogli.Count)
                    Assert.Empty(p.Messaggi)
                End Sub)
    End Sub

    ''' <summary>
    ''' INSERISCI DETTAGLIO ATTIVITA' shows a card per report of the shift and the general one;
    ''' typed text and text picked from the glossary are saved and shown again on reopening.
    ''' </summary>
    <Fact>
    Public Sub DettaglioAttivita()
        NelMenu(Sub(p)
                    TestDb.Esegui("insert into GlossarioAttivitaCantieri (Nome, Attivo) values ('Disgaggio', 1), ('Vecchia voce', 0)")
                    Rapportino(1, 1, 1)
                    TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (1, @p0, 51, '11', 1, 4, 85)", Giorno)
                    Rapportino(2, 2, 11)
                    Dim dettagli As Func(Of List(Of DettaglioAttività)) = Function() Schede(Of DettaglioAttività)(Forms.RiepilogoAttivita.mainPanel)

                    p.Esegui(Sub()
                                 Forms.frmMenuProduzione.cmdAttivita.PerformClick()
                                 Assert.Equal({"CANTIERE NORD", "CANTIERE SUD", "CANTIERE GENERALE"}, dettagli().Select(Function(s) s.lblCantiere.Text))
                                 Assert.Equal({"Bianchi Luca (4 ore)"}, dettagli()(0).lstViewOperai.Items.Cast(Of String))
                                 dettagli()(0).txtAttivita.Text = "Abbattimento"
                                 dettagli()(2).BeginInvoke(New Action(Sub() dettagli()(2).cmdAggiungi.PerformClick()))
                             End Sub)
                    p.Attendi(Function() Aperta(Of frmGlossarioAttivita)())
                    p.Esegui(Sub()
                                 Dim glossario = Application.OpenForms.OfType(Of frmGlossarioAttivita).Single
                                 Assert.Equal({"Disgaggio"}, glossario.ckLstAttivitaPredefinite.Items.Cast(Of String))
                                 glossario.ckLstAttivitaPredefinite.SetItemChecked(0, True)
                                 glossario.cmdAggiungi.PerformClick()
                             End Sub)
                    p.Attendi(Function() Not Aperta(Of frmGlossarioAttivita)())
                    p.Esegui(Sub() Forms.RiepilogoAttivita.cmdInserisci.PerformClick())

                    Dim salvate As DataTable = TestDb.Leggi("select a.DescrizioneAttivita, a.Generica, c.nome from attivita_rapportino a join rapportino r on r.id = a.FK_Rapportino join cantiere c on c.id = r.cantiere order by a.Id")
                    Assert.Equal({"Abbattimento|False|CANTIERE NORD", "Disgaggio" & vbCrLf & "|True|CANTIERE GENERALE"},
                                 salvate.Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(1) & "|" & r(2)))
                    p.Esegui(Sub()
                                 Forms.frmMenuProduzione.cmdAttivita.PerformClick()
                                 Assert.Equal("Abbattimento", dettagli().First.txtAttivita.Text)
                                 Assert.Equal("Disgaggio" & vbCrLf, dettagli().Last.txtAttivita.Text)
                             End Sub)
                    Assert.Empty(p.Messaggi)
                End Sub)
    End Sub

End Class
