Imports FenlaRix._0

''' <summary>
''' The communications to the personnel office (allowances, absences and anomalies, Saturday
''' attendance) and the surveys, each reached from the production menu as the shift leader does.
''' </summary>
Public Class ComunicazioniPersonaleTests

    Private Shared ReadOnly Lunedi As New Date(2026, 12, 14)

    ''' <summary>
    ''' The program on the base rows, logged in on the day, with the menu of the communications to
    ''' the personnel office open.
    ''' </summary>
    Private Shared Function MenuPersonale(ByVal giorno As Date) As Programma
        Sessione.Base()
        Dim p As New Programma
        Sessione.AccediAlMenu(p, giorno)
        p.Esegui(Sub() Forms.frmMenuProduzione.cmdComunicazioniPersonale.PerformClick())
        Return p
    End Function

    Private Shared Function Colonna(ByVal griglia As DataGridView, ByVal nome As String) As String()
        Return griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(nome).Value)).ToArray
    End Function

    ''' <summary>
    ''' COMUNICAZIONE INDENNITA': an insert is refused with no allowance ticked, then with no worker
    ''' chosen; two ticked allowances are stored for the worker with the shift leader and the entry
    ''' date. The summary lists the shift leader's allowances of the day only, refuses a delete with
    ''' nothing selected, deletes the selected one once confirmed and opens the print preview.
    ''' </summary>
    <Fact>
    Public Sub IndennitaAssegnateRiepilogateEEliminate()
        Using p As Programma = MenuPersonale(Lunedi)
            TestDb.Esegui("insert into indennita (id, descrizione, attivo) values (1, 'NOTTURNA', 1), (2, 'DISAGIO', 1), (3, 'VECCHIA', 0)")
            TestDb.Esegui("insert into indennita_assegnate (id_indennita, matricola_operaio, matricola_capoturno, numero, data, note) values (1, '12', '99', 1, @p0, '')", Lunedi)
            p.Esegui(Sub()
                         Forms.frmMenuInserimentiPersonale.cmdIndennita.PerformClick()
                         Dim f As frmIndennita = Forms.frmIndennita
                         Assert.Equal({"DISAGIO", "NOTTURNA"}, f.lstIndennita.Items.Cast(Of String))
                         f.cmdInserisci.PerformClick()
                         f.lstIndennita.SetItemChecked(0, True)
                         f.lstIndennita.SetItemChecked(1, True)
                         f.cmdInserisci.PerformClick()
                         f.cmbOperaio.SelectedIndex = f.cmbOperaio.Items.IndexOf("Bianchi Luca")
                         f.txtNote.Text = "galleria"
                         f.cmdInserisci.PerformClick()
                     End Sub)
            Assert.Equal({"Dati incompleti|Selezionare almeno un'indennità da assegnare!",
                          "Dati incompleti|Selezionare l'operaio a cui assegnare l'indennità!"}, p.Messaggi)
            Assert.Equal({"1|11|1|12/14/2026 00:00:00|galleria", "2|11|1|12/14/2026 00:00:00|galleria"},
                         TestDb.Righe("select id_indennita, matricola_operaio, numero, data, note from indennita_assegnate where matricola_capoturno = '10' order by id_indennita"))

            p.Messaggi.Clear()
            p.Risposte.Enqueue(DialogResult.OK)
            p.Risposte.Enqueue(DialogResult.Yes)
            p.Esegui(Sub()
                         Assert.True(Aperta(Of frmRiepilogoIndennita)())
                         Dim grd = Forms.frmRiepilogoIndennita.grdIndennita
                         Assert.Equal({"DISAGIO", "NOTTURNA"}, Colonna(grd, "Indennità"))
                         grd.ClearSelection()
                         Forms.frmRiepilogoIndennita.cmdElimina.PerformClick()
                         grd.Rows(0).Selected = True
                         Forms.frmRiepilogoIndennita.cmdElimina.PerformClick()
                         Assert.Equal({"NOTTURNA"}, Colonna(grd, "Indennità"))
                     End Sub)
            Assert.Equal({"Attenzione|Selezionare una riga dalla tabella!", "Conferma|Eliminare l'indennità selezionata?"}, p.Messaggi)
            Assert.Equal({"1|10", "1|99"}, TestDb.Righe("select id_indennita, matricola_capoturno from indennita_assegnate order by matricola_capoturno"))

            p.Esegui(Sub() Forms.frmRiepilogoIndennita.BeginInvoke(Sub() Forms.frmRiepilogoIndennita.Button1.PerformClick()))
            p.Attendi(Function() Aperta(Of PrintPreviewDialog)())
            p.Esegui(Sub() Application.OpenForms.OfType(Of PrintPreviewDialog).Single.Close())
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' COMUNICAZIONE ASSENZE O ANOMALIE PRESENZE: the anomaly is stored for the entry date with the
    ''' shift leader; the summary lists it beside another shift leader's, and deleting both removes
    ''' only the own one, saying why the other is kept.
    ''' </summary>
    <Fact>
    Public Sub AnomaliaRegistrataEdEliminataSoloDalSuoCapoturno()
        Using p As Programma = MenuPersonale(Lunedi)
            TestDb.Esegui("insert into anomalie_presenze_operai (Matricola, Data, TipoVariazione, Note, MatricolaCapoturno) values ('12', @p0, 'Ritardo', '', '14')", Lunedi)
            p.Esegui(Sub()
                         Forms.frmMenuInserimentiPersonale.cmdAssenzeAnomalie.PerformClick()
                         Dim f As frmAnomaliePresenze = Forms.frmAnomaliePresenze
                         f.cmbOperaio.SelectedIndex = f.cmbOperaio.Items.IndexOf("Bianchi Luca")
                         f.cmbTipoVariazione.SelectedItem = "Permesso"
                         f.txtNote.Text = "visita"
                         f.cmdInserisci.PerformClick()
                     End Sub)
            Assert.Equal({"12|12/14/2026 00:00:00|Ritardo||14", "11|12/14/2026 00:00:00|Permesso|visita|10"},
                         TestDb.Righe("select Matricola, Data, TipoVariazione, Note, MatricolaCapoturno from anomalie_presenze_operai order by Id"))

            p.Risposte.Enqueue(DialogResult.Yes)
            p.Esegui(Sub()
                         Assert.True(Aperta(Of frmRiepilogoAnomaliePresenze)())
                         Dim grd = Forms.frmRiepilogoAnomaliePresenze.grdAnomalie
                         Assert.Equal({"Verdi Carlo", "Bianchi Luca"}, Colonna(grd, "Operaio"))
                         grd.SelectAll()
                         Forms.frmRiepilogoAnomaliePresenze.cmdElimina.PerformClick()
                         Assert.Equal({"Verdi Carlo"}, Colonna(grd, "Operaio"))
                     End Sub)
            Assert.Equal({"Conferma|Eliminare la riga selezionata?", "Attenzione|Non è possibile eliminare dati inseriti da un altro capoturno"}, p.Messaggi)
            Assert.Equal({"12|14"}, TestDb.Righe("select Matricola, MatricolaCapoturno from anomalie_presenze_operai"))
            Assert.Empty(p.Errori)
        End Using
    End Sub

    ''' <summary>
    ''' COMUNICAZIONE PRESENZE SABATI is refused on a weekday, with the entry date in the message.
    ''' </summary>
    <Fact>
    Public Sub PresenzeSabatoRifiutateFuoriDalSabato()
        Using p As Programma = MenuPersonale(Lunedi)
            p.Esegui(Sub() Forms.frmMenuInserimentiPersonale.cmdPresenzeSabati.PerformClick())
            Assert.Equal({"|La data di inserimento corrente deve essere sabato! Data attuale: 14/12/2026"}, p.Messaggi)
            Assert.False(p.Leggi(Function() Aperta(Of frmPresenzeSabato)()))
        End Using
    End Sub

    ''' <summary>
    ''' On a Saturday each ticked worker gets a presenza row of the chosen Saturday shift; a worker
    ''' already communicated for that shift is replaced, while his row of the other shift stays.
    ''' </summary>
    <Fact>
    Public Sub PresenzeSabatoRegistrateDiSabato()
        Dim sabato As New Date(2026, 12, 19)
        Using p As Programma = MenuPersonale(sabato)
            TestDb.Esegui("insert into presenza (id, data, settimana, matricola, stato, turno, ore_tot, sabato, primo_turno_sabato, secondo_turno_sabato) values " &
                          "(100, @p0, 51, '14', 0, 2, 4, 1, 1, 0), (101, @p0, 51, '14', 0, 2, 8, 1, 0, 1)", sabato)
            p.Esegui(Sub()
                         Forms.frmMenuInserimentiPersonale.cmdPresenzeSabati.PerformClick()
                         Dim f As frmPresenzeSabato = Forms.frmPresenzeSabato
                         f.cmbTurnoSabato.SelectedIndex = 0
                         f.lstOperai.SetItemChecked(f.lstOperai.Items.IndexOf("Bianchi Luca"), True)
                         f.lstOperai.SetItemChecked(f.lstOperai.Items.IndexOf("Gialli Ugo"), True)
                         f.cmdInserisci.PerformClick()
                     End Sub)
            Assert.Equal({"Presenze sabato|Inserimento avvenuto correttamente"}, p.Messaggi)
            Assert.Equal({"11|51|0|1|8|True|True|False", "14|51|0|1|8|True|True|False", "14|51|0|2|8|True|False|True"},
                         TestDb.Righe("select matricola, settimana, stato, turno, ore_tot, sabato, primo_turno_sabato, secondo_turno_sabato from presenza " &
                               "where data = @p0 and (primo_turno_sabato = 1 or secondo_turno_sabato = 1) order by matricola, turno", sabato))
            Assert.True(p.Leggi(Function() Aperta(Of frmMenuInserimentiPersonale)()))
        End Using
    End Sub

    ''' <summary>
    ''' SONDAGGI: each missing field is refused with its own message, in the form's order; a survey
    ''' is stored with a site of its level, its name, drilling dates, metres and shifts. The summary
    ''' lists it for a day within its drilling (not one drilled earlier) and deletes it once confirmed.
    ''' </summary>
    <Fact>
    Public Sub SondaggioRegistratoRiepilogatoEdEliminato()
        Sessione.Base()
        TestDb.Esegui("insert into cantiere (id, nome, zona, livello, attivo, posizione) values (6, 'CANTIERE CHIUSO', 0, 1, 0, 6)")
        TestDb.Esegui("insert into sondaggi (cantiere, nome, inizio_foro, fine_foro, metri, turni) values (1, 'VECCHIO', @p0, @p1, 5, 1)", New Date(2026, 11, 2), New Date(2026, 11, 6))

        Using p As New Programma
            Sessione.AccediAlMenu(p, Lunedi)
            p.Esegui(Sub()
                         Forms.frmMenuProduzione.cmdSondaggi.PerformClick()
                         Dim f As frmSondaggi = Forms.frmSondaggi
                         f.cmdInserisci.PerformClick()
                         f.cmbLivello.SelectedIndex = 0
                         Assert.Equal({"CANTIERE EST NORD", "CANTIERE EST SUD", "CANTIERE GENERALE", "CANTIERE NORD", "CANTIERE SUD"}, f.cmbCantiere.Items.Cast(Of String))
                         f.cmdInserisci.PerformClick()
                         f.cmbCantiere.SelectedItem = "CANTIERE SUD"
                         f.cmdInserisci.PerformClick()
                         f.txtNome.Text = "S1"
                         f.cmdInserisci.PerformClick()
                         f.nudMetri.Value = 12.5D
                         f.cmdInserisci.PerformClick()
                         f.nudTurni.Value = 3
                         f.dtpInizioForo.Value = New Date(2026, 12, 10, 9, 30, 0)
                         f.dtpFineForo.Value = New Date(2026, 12, 16)
                         f.cmdInserisci.PerformClick()
                     End Sub)
            Assert.Equal({"Dati incompleti|Selezionare il livello!", "Dati incompleti|Selezionare il cantiere!", "Dati incompleti|Inserire nome / descrizione!",
                          "Dati incompleti|Inserire i metri!", "Dati incompleti|Inserire il numero di turni che hanno lavorato al sondaggio!",
                          "Conferma|Inserimento avvenuto correttamente"}, p.Messaggi)
            Assert.Equal({"2|S1|12/10/2026 00:00:00|12/16/2026 00:00:00|12.5|3"},
                         TestDb.Righe("select cantiere, nome, inizio_foro, fine_foro, metri, turni from sondaggi where nome = 'S1'"))

            p.Messaggi.Clear()
            p.Risposte.Enqueue(DialogResult.Yes)
            p.Esegui(Sub()
                         Forms.frmSondaggi.cmdRiepilogo.PerformClick()
                         Dim grd = Forms.frmRiepilogoSondaggi.grdSondaggi
                         Assert.Equal({"S1"}, Colonna(grd, "nome"))
                         grd.Rows(0).Selected = True
                         Forms.frmRiepilogoSondaggi.cmdElimina.PerformClick()
                         Assert.Empty(Colonna(grd, "nome"))
                     End Sub)
            Assert.Equal({"Conferma|Eliminare la riga selezionata?"}, p.Messaggi)
            Assert.Equal({"VECCHIO"}, TestDb.Righe("select nome from sondaggi"))
            Assert.Empty(p.Errori)
        End Using
    End Sub

End Class
