Imports System.Globalization
Imports FenlaRix._0
Imports PMControls

''' <summary>
''' The shift leader's jobs from the login to a report entered or cancelled, driven through the
''' forms' own handlers, with the database read afterwards.
''' </summary>
Public Class InserimentoRapportiniTests

    Private Shared ReadOnly Lunedi As New Date(2026, 12, 14)

    ''' <summary>
    ''' An empty password, a wrong one and no shift are refused with the code's messages, and so is
    ''' a shift that another leader has locked for the day; a good login locks the shift, moves the
    ''' leader to it, records him present (on a Saturday) and opens the shift composition.
    ''' </summary>
    <Fact>
    Public Sub AccessoRifiutaIDatiMancantiEIlTurnoBloccato()
        Sessione.Base()
        Dim sabato As New Date(2026, 12, 19)
        TestDb.Esegui("insert into BloccoInserimento (giorno, turno, capoturno) values (@p0, 1, '14')", sabato)
        Using p As New Programma
            Accedi(p, "", -1, sabato)
            Accedi(p, "sbagliata", 0, sabato)
            Accedi(p, "pw", 0, sabato)
            Assert.Equal({"Dati incompleti|Inserire la password", "Dati incompleti|Selezionare il turno", "Accesso non consentito|Password errata",
                          "Inserimento bloccato|L'inserimento per il turno selezionato e il giorno selezionato è già stato effettuato da Gialli Ugo"}, p.Messaggi)
            Assert.Empty(TestDb.Righe("select id from presenza"))

            Accedi(p, "pw", 1, sabato)
            p.Attendi(Function() Aperta(Of frmSelezioneOperai)())
            Assert.False(p.Leggi(Function() Aperta(Of frmAccesso)()))
            Assert.Equal({"1|14", "2|10"}, TestDb.Righe("select turno, capoturno from BloccoInserimento order by turno"))
            Assert.Equal({"2"}, TestDb.Righe("select turno from operaio where matricola = '10'"))
            Assert.Equal({"10|0|2|8|True"}, TestDb.Righe("select matricola, stato, turno, ore_tot, sabato from presenza"))
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' Ticking and unticking workers moves them in and out of the shift; a worker whose attendance
    ''' is already recorded for the day is locked.
    ''' </summary>
    <Fact>
    Public Sub ComposizioneDelTurnoAggiornaIlTurnoDegliOperai()
        Sessione.Base()
        TestDb.Esegui("insert into presenza (id, data, settimana, matricola, stato, turno, ore_tot, sabato) values (1, @p0, 51, '12', 0, 1, 0, 0)", Lunedi)
        Using p As New Programma
            Accedi(p, "pw", 0, Lunedi)
            p.Attendi(Function() Aperta(Of frmSelezioneOperai)())
            p.Esegui(Sub()
                         Assert.False(Tessera("12").chkSelezionato.Enabled)
                         Assert.True(Tessera("13").chkSelezionato.Enabled)
                         Tessera("13").chkSelezionato.Checked = False
                         Tessera("14").chkSelezionato.Checked = True
                     End Sub)
            Premi(Of frmPresenze)(p, Function() Forms.frmSelezioneOperai.cmdContinua)

            Assert.Equal({"10|1", "11|1", "12|1", "13|0", "14|1"}, TestDb.Righe("select matricola, turno from operaio order by matricola"))
            Assert.Equal({"10", "11", "12", "14"}, p.Leggi(Function() Presenti()))
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' Going back from the attendance and deselecting two workers whose cards stand side by side
    ''' removes both cards; a worker left without a state stops the save; then each state is written,
    ''' also the one of a worker whose row was deleted and whose state was chosen again.
    ''' </summary>
    <Fact>
    Public Sub PresenzeScriveLoStatoDiOgniOperaio()
        Sessione.Base()
        Using p As New Programma
            Accedi(p, "pw", 0, Lunedi)
            p.Attendi(Function() Aperta(Of frmSelezioneOperai)())
            Premi(Of frmPresenze)(p, Function() Forms.frmSelezioneOperai.cmdContinua)
            Dim ordine = p.Leggi(Function() Schede(Of StatoPresenza)(Forms.frmPresenze.TabellaPresenze).Select(Function(s) s.GetMatricola).ToList)
            Dim i As Integer = Enumerable.Range(0, 3).First(Function(j) ordine(j) <> "10" AndAlso ordine(j + 1) <> "10")
            Dim resta As String = ordine.Except({"10", ordine(i), ordine(i + 1)}).Single

            Premi(Of frmSelezioneOperai)(p, Function() Forms.frmPresenze.cmdIndietro)
            p.Esegui(Sub()
                         Tessera(ordine(i)).chkSelezionato.Checked = False
                         Tessera(ordine(i + 1)).chkSelezionato.Checked = False
                     End Sub)
            Premi(Of frmPresenze)(p, Function() Forms.frmSelezioneOperai.cmdContinua)
            Assert.Equal({"10", resta}, p.Leggi(Function() Presenti()))

            Dim scheda = p.Leggi(Function() Schede(Of StatoPresenza)(Forms.frmPresenze.TabellaPresenze).Single(Function(s) s.GetMatricola = resta))
            p.Esegui(Sub() Forms.frmPresenze.cmdAvanti.PerformClick())
            Assert.Single(p.Messaggi)
            Assert.EndsWith("|Dettagli non specificati per " & p.Leggi(Function() scheda.GetNominativo), p.Messaggi(0))
            Assert.Equal({"10"}, TestDb.Righe("select matricola from presenza"))

            ' The shift leader's row, written at login, is deleted and his state chosen again.
            p.Esegui(Sub()
                         scheda.cmbStato.SelectedIndex = 2
                         Dim capoturno = Schede(Of StatoPresenza)(Forms.frmPresenze.TabellaPresenze).Single(Function(s) s.GetMatricola = "10")
                         capoturno.cmdElimina.PerformClick()
                         capoturno.cmbStato.SelectedIndex = 2
                     End Sub)
            Premi(Of frmMenuProduzione)(p, Function() Forms.frmPresenze.cmdAvanti)
            Assert.Equal({"10|3|1|0", resta & "|3|1|0"}, TestDb.Righe("select matricola, stato, turno, ore_tot from presenza order by matricola"))
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' Two workers deselected from the first of two attendance pages leave no gap: the first page
    ''' takes both cards of the second, and they are as wide as the cards already there.
    ''' </summary>
    <Fact>
    Public Sub PresenzeRicompattaLePagine()
        Sessione.Base()
        TestDb.Esegui("insert into operaio (matricola, cognome, nome, nota, capoturno, turno, attivo, visibile_capiturno) values " &
                      "('15', 'Russo', 'Anna', '', 0, 1, 1, 1), ('16', 'Conti', 'Sara', '', 0, 1, 1, 1), ('17', 'Greco', 'Ivo', '', 0, 1, 1, 1), ('18', 'Costa', 'Elia', '', 0, 1, 1, 1)")
        Using p As New Programma
            Accedi(p, "pw", 0, Lunedi)
            p.Attendi(Function() Aperta(Of frmSelezioneOperai)())
            Premi(Of frmPresenze)(p, Function() Forms.frmSelezioneOperai.cmdContinua)
            Dim primaPagina = p.Leggi(Function() Schede(Of StatoPresenza)(Forms.frmPresenze.TabellaPresenze.TabPages(0)).Select(Function(s) s.GetMatricola).Where(Function(m) m <> "10").Take(2).ToList)

            Premi(Of frmSelezioneOperai)(p, Function() Forms.frmPresenze.cmdIndietro)
            p.Esegui(Sub() primaPagina.ForEach(Sub(m) Tessera(m).chkSelezionato.Checked = False))
            Premi(Of frmPresenze)(p, Function() Forms.frmSelezioneOperai.cmdContinua)
            Assert.Equal({6}, p.Leggi(Function() Forms.frmPresenze.TabellaPresenze.TabPages.Cast(Of TabPage).Select(Function(t) t.Controls(0).Controls.Count).ToArray))
            Assert.Single(p.Leggi(Function() Schede(Of StatoPresenza)(Forms.frmPresenze.TabellaPresenze).Select(Function(s) s.Width).Distinct.ToList))
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' The menu warns while a worker present for production has fewer than 8 hours, and RIEPILOGO
    ''' ORE lists just those workers; the warning goes once every one has 8.
    ''' </summary>
    <Fact>
    Public Sub MenuAvvisaDegliOperaiConMenoDiOttoOre()
        Sessione.Base()
        Using p As New Programma
            AccediAlMenu(p, Lunedi)
            p.Attendi(Function() Forms.frmMenuProduzione.lblOreIncomplete.Visible)
            TestDb.Esegui("update presenza set ore_tot = 8 where matricola = '11'")
            TestDb.Esegui("update presenza set stato = 3 where matricola = '12'")
            TestDb.Esegui("update presenza set ore_tot = 7.5 where matricola = '13'")

            Premi(Of frmRiepilogoOperai)(p, Function() Forms.frmMenuProduzione.cmdRiepilogoOperai)
            Assert.Equal({"13|Neri Paolo|7.5"}, p.Leggi(Function() Griglia(Forms.frmRiepilogoOperai.grdOperaiRimanenti)))

            TestDb.Esegui("update presenza set ore_tot = 8 where matricola = '13'")
            p.Attendi(Function() Not Forms.frmMenuProduzione.lblOreIncomplete.Visible, 10)
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' A production report through every step: workers' hours, loaders (an incomplete card stops
    ''' the step, the complete one already saved keeps its bucket tonnes when saved again), a
    ''' machine with its activity, an explosive and a material; the summary shows the totals.
    ''' </summary>
    <Fact>
    Public Sub RapportinoDiProduzione()
        Sessione.Base()
        Using p As New Programma
            AccediAlMenu(p, Lunedi)
            NuovoRapportino(p, Function(m) m.cmdProduzione)
            p.Esegui(Sub()
                         AggiungiOperaio("11", "8")
                         AggiungiOperaio("12", "6.5").cmbRumore.SelectedItem = "89.5"
                     End Sub)
            Avanti(p, Function() Forms.frmOreOperai)
            Dim seconda As utilizzoPala = Nothing
            p.Esegui(Sub()
                         With Forms.frmDatiPale
                             Aggiungi(Of utilizzoPala)(.cmdAggiungi, .tabPale, "cmbPala", 0, "cmbOre", 16, "cmbBianco", 10, "cmbGrigio", 5, "cmbDoc", 2)
                             seconda = Aggiungi(Of utilizzoPala)(.cmdAggiungi, .tabPale)
                             .cmdAvanti.PerformClick()
                             Scegli(seconda, "cmbPala", 1, "cmbOre", 8, "cmbBianco", 5)
                         End With
                     End Sub)
            Assert.Equal({"Dati mancanti|Dati incompleti, compilare tutti i campi e riprovare."}, p.Messaggi)
            Avanti(p, Function() Forms.frmDatiPale)
            p.Esegui(Sub() Aggiungi(Of utilizzoMacchina)(Forms.datiMacchine.cmdAggiungi, Forms.datiMacchine.tabMacchine, "cmbMacchina", 0, "cmbOre", 6, "cmbAttivita", 1))
            Avanti(p, Function() Forms.datiMacchine)
            p.Esegui(Sub() Aggiungi(Of utilizzoEsplosivo)(Forms.datiEsplosivo.cmdAggiungi, Forms.datiEsplosivo.tabEsplosivi, "cmbEsplosivo", 0, "cmbQuantita", 12, "cmbDecimali", 50))
            Avanti(p, Function() Forms.datiEsplosivo)
            p.Esegui(Sub()
                         Forms.datiMateriale.cmdAggiungi.PerformClick()
                         Assert.Equal({"BULLONI"}, Forms.frmSceltaMateriale.lstMateriali.Items.Cast(Of String))
                         Forms.frmSceltaMateriale.lstMateriali.SetItemChecked(0, True)
                         Forms.frmSceltaMateriale.cmdConferma.PerformClick()
                         Schede(Of utilizzoMateriale)(Forms.datiMateriale.tabMateriali).Single.cmbQuantita.SelectedIndex = 20
                     End Sub)
            Avanti(p, Function() Forms.datiMateriale)
            p.Attendi(Function() Aperta(Of RiepilogoParziale)())

            p.Esegui(Sub()
                         With Forms.RiepilogoParziale
                             Assert.Equal("200 tonnellate", .lblTotProduzione.Text)
                             Assert.Equal("Sotto talco", .lblTipoCantiere.Text)
                             Assert.Equal({"11|Bianchi|Luca|8|60", "12|Verdi|Carlo|6.5|89.5"}, Griglia(.grdOperai))
                             Assert.Equal({"PALA 1|8|10|2|5|0|0", "PALA 2|4|5|0|0|0|0"}, Griglia(.grdPale))
                             Assert.Equal({"JUMBO|3"}, Griglia(.grdMacchine))
                             Assert.Equal({"EMULSIONE|12.5"}, Griglia(.grdEsplosivi))
                             Assert.Equal({"BULLONI|20"}, Griglia(.grdMateriale))
                         End With
                     End Sub)
            Premi(Of frmMenuProduzione)(p, Function() Forms.RiepilogoParziale.cmdAvanti)

            Assert.Equal({"1|1|10|1|1|80|14.5|True|False|True"}, TestDb.Righe("select id, turno, capoturno, cantiere, lavoro, coefficiente, ore_tot, sotto_talco, sotto_cemento, conteggia_sterile from rapportino"))
            Assert.Equal({"11|8|60|8", "12|6.5|89.5|6.5"}, TestDb.Righe("select c.matricola, c.ore, c.db, p.ore_tot from cdc_operai c, presenza p where p.matricola = c.matricola order by c.matricola"))
            Assert.Equal({"1|8|10|5|2|10|80", "2|4|5|0|0|8|80"}, TestDb.Righe("select pala, ore, bianco, grigio, doc, tonnellateBenna, coefficiente from estrazione order by pala"))
            Assert.Equal({"200|0"}, TestDb.Righe("select prod_nord, prod_sud from trasportato"))
            Assert.Equal({"20|3|DISGAGGIO"}, TestDb.Righe("select u.macchina, u.ore, a.Descrizione from utilizzo_macchine u, AttivitaMacchine a where a.Id = u.FK_Attivita"))
            Assert.Equal({"1|12.5"}, TestDb.Righe("select esplosivo, quantita from utilizzo_esplosivo"))
            Assert.Equal({"1|20"}, TestDb.Righe("select materiale, quantita from utilizzo_materiale"))
            Assert.Single(p.Messaggi)
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' Deleting a worker's card frees its place among the six a report takes; a card whose insert
    ''' fails (the report was removed meanwhile) stops the step with the code's error.
    ''' </summary>
    <Fact>
    Public Sub OreOperaiContaLeSchedeEFermaUnErrore()
        Sessione.Base()
        TestDb.Esegui("insert into operaio (matricola, cognome, nome, nota, capoturno, turno, attivo, visibile_capiturno) values " &
                      "('15', 'Rosa', 'Ada', '', 0, 1, 1, 1), ('16', 'Viola', 'Eva', '', 0, 1, 1, 1), ('17', 'Grigi', 'Ivo', '', 0, 1, 1, 1)")
        Using p As New Programma
            AccediAlMenu(p, Lunedi)
            NuovoRapportino(p, Function(m) m.cmdProduzione)
            p.Risposte.Enqueue(DialogResult.Yes)
            p.Esegui(Sub()
                         For Each matricola In {"11", "12", "13", "15", "16", "17"}
                             AggiungiOperaio(matricola, "8")
                         Next
                         Forms.frmOreOperai.grdOperai.Controls.OfType(Of lavoroOperai).First.cmdEliminaControllo.PerformClick()
                         AggiungiOperaio("11", "8")
                     End Sub)
            Assert.Equal({"Conferma eliminazione|Eliminare i dati selezionati?"}, p.Messaggi)
            Assert.Equal(6, p.Leggi(Function() Forms.frmOreOperai.grdOperai.Controls.Count))

            TestDb.Esegui("delete from rapportino")
            p.Esegui(Sub() Forms.frmOreOperai.cmdAvanti.PerformClick())
            Assert.Equal({"Errore|lavoroOperai - InserimentoDati - Errore esecuzione sql", "Errore inserimento|Errore nell'inserimento dei dati relativi al lavoro degli operai!"}, p.Messaggi.Skip(1))
            Assert.False(p.Leggi(Function() Aperta(Of frmDatiPale)()))
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' A backfill report whose plant card writes the plant's automatic materials and, answered Yes,
    ''' adds the Pompa CIFA on the machines, after which the flow comes back to the backfill and
    ''' goes on to the summary without asking again.
    ''' </summary>
    <Fact>
    Public Sub RapportinoDiRipienaConImpianto()
        Sessione.Base()
        Using p As New Programma
            AccediAlMenu(p, Lunedi)
            NuovoRapportino(p, Function(m) m.cmdRipiena)
            Avanti(p, Function() Forms.frmOreOperai, Function() Forms.frmDatiPale, Function() Forms.datiMacchine, Function() Forms.datiEsplosivo, Function() Forms.datiMateriale)
            p.Risposte.Enqueue(DialogResult.Yes)
            p.Esegui(Sub() Aggiungi(Of ripiena)(Forms.DatiRipiena.cmdAggiungi, Forms.DatiRipiena.tabRipiena, "cmbMacchina", 1, "cmbOre", 4, "cmbViaggi", 3))
            Avanti(p, Function() Forms.DatiRipiena)
            Assert.Equal({"Pompa CIFA non caricata|Inserire anche la Pompa CIFA?"}, p.Messaggi)
            Assert.False(p.Leggi(Function() Aperta(Of DatiRipiena)()))
            Avanti(p, Function() Forms.datiMacchine, Function() Forms.datiEsplosivo, Function() Forms.datiMateriale, Function() Forms.DatiRipiena)
            p.Attendi(Function() Aperta(Of RiepilogoParziale)())

            ' 3 cycles of 8 m³: the work's 300 of cement and 1.5 of fluidifier a m³, the sand's own 50.
            Assert.Equal({"2|7200", "3|36", "4|1200"}, TestDb.Righe("select materiale, quantita from utilizzo_materiale order by materiale"))
            Assert.Equal({"24|2"}, TestDb.Righe("select macchina, ore from utilizzo_macchine"))
            Assert.Equal({"38|2|3"}, TestDb.Righe("select mezzo, ore, viaggi from ripiena"))
            p.Esegui(Sub()
                         Assert.Equal({"IMPIANTO RIPIENA|2|3"}, Griglia(Forms.RiepilogoParziale.grdRipiena))
                         Assert.Equal({"Pompa CIFA|2"}, Griglia(Forms.RiepilogoParziale.grdMacchine))
                         Assert.Equal(3, Forms.RiepilogoParziale.grdMateriale.Rows.Count)
                     End Sub)
            Premi(Of frmMenuProduzione)(p, Function() Forms.RiepilogoParziale.cmdAvanti)
            Assert.Single(p.Messaggi)
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' Two ramp-excavation reports in one session each get their own metres; the back button of
    ''' the metres maximises the materials that it shows, and leaves the hidden machines alone.
    ''' </summary>
    <Fact>
    Public Sub RapportiniDiScavoRampe()
        Sessione.Base()
        Using p As New Programma
            AccediAlMenu(p, Lunedi)
            For Each metri As Decimal In {12.5D, 7D}
                NuovoRapportino(p, Function(m) m.cmdScavo)
                Avanti(p, Function() Forms.frmOreOperai, Function() Forms.frmDatiPale, Function() Forms.datiMacchine, Function() Forms.datiEsplosivo, Function() Forms.datiMateriale)
                If metri = 12.5D Then
                    Dim macchine = p.Leggi(Function() Forms.datiMacchine.WindowState)
                    p.Esegui(Sub() Forms.DatiScavoRampe.cmdIndietro.PerformClick())
                    Assert.Equal({FormWindowState.Maximized, macchine}, p.Leggi(Function() {Forms.datiMateriale.WindowState, Forms.datiMacchine.WindowState}))
                    Avanti(p, Function() Forms.datiMateriale)
                End If
                p.Esegui(Sub() Forms.DatiScavoRampe.nudMetri.Value = metri)
                Avanti(p, Function() Forms.DatiScavoRampe)
                Assert.Equal(metri.ToString("0.00") & " metri", p.Leggi(Function() Forms.RiepilogoParziale.lblMetriRampe.Text))
                Premi(Of frmMenuProduzione)(p, Function() Forms.RiepilogoParziale.cmdAvanti)
            Next
            Assert.Equal({"1|12.50|False", "2|7.00|False"}, TestDb.Righe("select id, metri_scavo, conteggia_sterile from rapportino order by id"))
            Assert.Empty(p.Messaggi)
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' ANNULLA INSERIMENTO deletes the new report and its rows and nothing else: not the report
    ''' just edited (whose worker row, 6.5 h at 89.5 dB, the edit keeps), nor anything when it is
    ''' pressed before the new report is written.
    ''' </summary>
    <Fact>
    Public Sub AnnullaInserimentoEliminaSoloIlNuovoRapportino()
        Sessione.Base()
        TestDb.Esegui("insert into rapportino (id, data, settimana, turno, capoturno, cantiere, lavoro, coefficiente, ore_tot, dettaglio_turno, sabato, conteggia_sterile) " &
                      "values (1, @p0, 51, 1, '10', 1, 1, 80, 6.5, '', 0, 1)", Lunedi)
        TestDb.Esegui("insert into cdc_operai (id, data, settimana, matricola, rapportino, ore, db) values (1, @p0, 51, '11', 1, 6.5, 89.5)", Lunedi)
        Using p As New Programma
            AccediAlMenu(p, Lunedi)
            Premi(Of RiepilogoRapportini)(p, Function() Forms.frmMenuProduzione.cmdModifica)
            p.Esegui(Sub() Forms.RiepilogoRapportini.grdRapportini.Rows(0).Selected = True)
            Premi(Of DettagliRapportino)(p, Function() Forms.RiepilogoRapportini.cmdAvanti)
            Premi(Of frmOreOperai)(p, Function() Forms.DettagliRapportino.cmdModificaPersonale)
            Premi(Of DettagliRapportino)(p, Function() Forms.frmOreOperai.cmdAvanti)
            Premi(Of RiepilogoRapportini)(p, Function() Forms.DettagliRapportino.cmdAnnulla)
            Premi(Of frmMenuProduzione)(p, Function() Forms.RiepilogoRapportini.cmdAnnulla)

            Premi(Of DatiLavoro)(p, Function() Forms.frmMenuProduzione.cmdProduzione)
            Premi(Of frmMenuProduzione)(p, Function() Forms.DatiLavoro.cmdAnnulla)
            NuovoRapportino(p, Function(m) m.cmdProduzione)
            p.Esegui(Sub() AggiungiOperaio("12", "8"))
            Avanti(p, Function() Forms.frmOreOperai)
            p.Esegui(Sub() Aggiungi(Of utilizzoPala)(Forms.frmDatiPale.cmdAggiungi, Forms.frmDatiPale.tabPale, "cmbPala", 0, "cmbOre", 2))
            Avanti(p, Function() Forms.frmDatiPale)
            Assert.Equal({"1", "2"}, TestDb.Righe("select id from rapportino order by id"))
            Premi(Of frmDatiPale)(p, Function() Forms.datiMacchine.cmdIndietro)
            Premi(Of frmOreOperai)(p, Function() Forms.frmDatiPale.cmdOreOperai)
            Premi(Of DatiLavoro)(p, Function() Forms.frmOreOperai.cmdIndietro)
            Premi(Of frmMenuProduzione)(p, Function() Forms.DatiLavoro.cmdAnnulla)

            Assert.Equal({"1"}, TestDb.Righe("select id from rapportino"))
            Assert.Equal({"1|11|6.5|89.5"}, TestDb.Righe("select rapportino, matricola, ore, db from cdc_operai"))
            Assert.Empty(TestDb.Righe("select id from estrazione"))
            Assert.Empty(p.Messaggi)
            Assert.Empty(p.Errori)
        End Using
    End Sub

    Private Shared Sub Accedi(ByVal p As Programma, ByVal password As String, ByVal turno As Integer, ByVal giorno As Date)
        p.Esegui(Sub()
                     With Forms.frmAccesso
                         .lstUtenti.SelectedIndex = 0
                         .txtPassword.Text = password
                         .cmbTurno.SelectedIndex = turno
                         .selData.Value = giorno
                         .cmdConferma.PerformClick()
                     End With
                 End Sub)
    End Sub

    ''' <summary>
    ''' From the menu, a new report of the kind the button starts, on the first NORD site and work
    ''' of that kind, sotto talco; returns with the workers' hours open.
    ''' </summary>
    Private Shared Sub NuovoRapportino(ByVal p As Programma, ByVal tipo As Func(Of frmMenuProduzione, Button))
        Premi(Of DatiLavoro)(p, Function() tipo(Forms.frmMenuProduzione))
        p.Esegui(Sub()
                     With Forms.DatiLavoro
                         .cmdNord.PerformClick()
                         .cmbCantieri.SelectedIndex = 0
                         .cmbLavori.SelectedIndex = 0
                         .cmdSottoTalco.PerformClick()
                     End With
                 End Sub)
        Premi(Of frmOreOperai)(p, Function() Forms.DatiLavoro.cmdAvanti)
    End Sub

    ''' <summary>
    ''' Clicks the button and waits until a form of type T is shown.
    ''' </summary>
    Private Shared Sub Premi(Of T As Form)(ByVal p As Programma, ByVal pulsante As Func(Of Button))
        p.Esegui(Sub() pulsante().PerformClick())
        p.Attendi(Function() Aperta(Of T)())
    End Sub

    ''' <summary>
    ''' On frmOreOperai (on its thread): picks the worker, adds his card and sets its hours.
    ''' </summary>
    Private Shared Function AggiungiOperaio(ByVal matricola As String, ByVal ore As String) As lavoroOperai
        With Forms.frmOreOperai
            .cmbOperai.SelectedIndex = .cmbOperai.FindString(matricola & " ")
            .cmdAggiungi.PerformClick()
            Dim scheda = .grdOperai.Controls.OfType(Of lavoroOperai).Last
            scheda.cmbOre.SelectedItem = ore
            Return scheda
        End With
    End Function

    ''' <summary>
    ''' Presses CONFERMA E PROCEDI (cmdAvanti) on each entry form in turn, once it is shown.
    ''' </summary>
    Private Shared Sub Avanti(ByVal p As Programma, ParamArray moduli() As Func(Of Form))
        For Each modulo In moduli
            p.Attendi(Function() modulo().Visible)
            p.Esegui(Sub() DirectCast(modulo().Controls.Find("cmdAvanti", True)(0), Button).PerformClick())
        Next
    End Sub

    ''' <summary>
    ''' On the program's thread: clicks a form's add button, sets the combo boxes (Scegli) of the
    ''' card it put last on its pages and returns that card.
    ''' </summary>
    Private Shared Function Aggiungi(Of T As Control)(ByVal pulsante As Button, ByVal pagine As TabControl, ParamArray scelte() As Object) As T
        pulsante.PerformClick()
        Dim scheda As T = Schede(Of T)(pagine).Last
        Scegli(scheda, scelte)
        Return scheda
    End Function

    ''' <summary>
    ''' Sets the card's combo boxes, given as name and index pairs, in that order.
    ''' </summary>
    Private Shared Sub Scegli(ByVal scheda As Control, ParamArray scelte() As Object)
        For i As Integer = 0 To scelte.Length - 1 Step 2
            DirectCast(scheda.Controls.Find(CStr(scelte(i)), True)(0), ComboBox).SelectedIndex = CInt(scelte(i + 1))
        Next
    End Sub

    Private Shared Function Tessera(ByVal matricola As String) As selezioneOperaio
        Return Schede(Of selezioneOperaio)(Forms.frmSelezioneOperai.ElencoOperai).Single(Function(t) t.RestituisciMatricola = matricola)
    End Function

    ''' <summary>
    ''' The workers on the attendance cards, by matricola.
    ''' </summary>
    Private Shared Function Presenti() As String()
        Return Schede(Of StatoPresenza)(Forms.frmPresenze.TabellaPresenze).Select(Function(s) s.GetMatricola).OrderBy(Function(m) m).ToArray
    End Function

    Private Shared Function Griglia(ByVal dati As DataGridView) As String()
        Return dati.Rows.Cast(Of DataGridViewRow).Select(Function(r) Unisci(r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray
    End Function

    Private Shared Function Unisci(ByVal valori As IEnumerable(Of Object)) As String
        Return String.Join("|", valori.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))
    End Function

End Class
