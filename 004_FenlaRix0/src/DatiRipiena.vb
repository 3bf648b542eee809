' A form that lists ripiena entries as user controls spread across tab pages, each page holding a
' TableLayoutPanel as its first control. CaricaDati rebuilds the pages from a saved report,
' cmdAggiungi_Click appends a blank control, and ControlloEliminato removes one and calls
' RicompattaControlli to pull later controls forward. The numControlli counter is shared by these
' paths and decides which page a new control lands on. cmdAvanti_Click saves every control,
' stopping at the first failure, and then opens the next form according to modModifica and
' selezionatoImpianto.
Imports LinqDataAccess.Produzione
Public Class DatiRipiena

    ''' <summary>
    ''' Running count that picks the tab for the next control; CaricaDati restarts it at 1, while a
    ''' freshly opened form starts it at 0.
    ''' </summary>
    Dim numControlli As Integer
    Const controlliPerPagina As Integer = 6
    Public selezionatoImpianto As Boolean = False
    Public modModifica As Boolean = False

    Private repository As New Repository.RipienaRepository
    Private dataModel As Model.ProduzioneDataModel = LinqDataAccess.LinqDALGlobals.Instance.GetNewProduzioneDataContext()

    Public Sub CaricaDati(ByVal rapportino As Model.rapportino)

        idRapportino = rapportino.id
        ' Starting at 1 means that after loading, the first tab takes only five controls (counts 1
        ' to 5) before count 6 moves on to tab index 1.
        Me.numControlli = 1
        Dim ripiena As PMControls.ripiena
        Dim paginaCorrente As TableLayoutPanel
        Dim pagina As Integer


        'SVUOTO I CONTROLLI ESISTENTI
        If tabRipiena.TabPages.Count > 0 Then
            For i As Integer = 0 To tabRipiena.TabPages.Count - 1
                ' Only the panels are emptied and the tab pages are kept, so RicompattaControlli
                ' then disposes at most one empty trailing tab, because it exits after the first
                ' disposal.
                tabRipiena.TabPages(i).Controls(0).Controls.Clear()
            Next
            Me.RicompattaControlli()
        End If

        For Each r As Model.ripiena In rapportino.ripiena
            Dim valRipiena = r
            ' The division is floating point and Int truncates it, e.g. count 7 gives 7/6 = 1.17,
            ' so the control goes to tab index 1.
            pagina = Int(Me.numControlli / controlliPerPagina)

            ' AggiungiTab takes the 1-based page number for the caption, so index pagina becomes
            ' valid right after the call.
            If tabRipiena.TabPages.Count < pagina + 1 Then
                AggiungiTab(pagina + 1)
                paginaCorrente = tabRipiena.TabPages(pagina).Controls(0)
            Else
                paginaCorrente = tabRipiena.TabPages(pagina).Controls(0)
            End If

            ' The tab index is passed in so the control can report its page back through
            ' ControlloEliminato.
            ripiena = New PMControls.ripiena(valRipiena.id, rapportino.id, pagina, rapportino.data, r.macchine.descrizione, r.ore, Int(r.viaggi))
            AddHandler ripiena.ControlloEliminato, AddressOf Me.ControlloEliminato
            AddHandler ripiena.SelezionatoImpianto, AddressOf Me.GestisciImpiantoSelezionato
            paginaCorrente.Controls.Add(ripiena)
            Me.numControlli += 1
        Next

        ' Edit mode sends cmdAvanti back to DettagliRapportino instead of on to the summary, and
        ' going back is hidden.
        modModifica = True
        Me.cmdIndietro.Visible = False

    End Sub

    Private Sub AggiungiTab(ByVal numeroPagina As Integer)

        Dim tb As New TabPage("Pagina n° " & numeroPagina)
        Dim grdContainer As New TableLayoutPanel
        grdContainer.Dock = DockStyle.Fill
        grdContainer.ColumnCount = 3
        grdContainer.RowCount = 1

        tb.Controls.Add(grdContainer)

        tabRipiena.TabPages.Add(tb)

    End Sub

    Private Sub DatiRipiena_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate) & " - " & descrizioneCantiere & " - " & descrizioneLavoro

        ' Guarantees tab index 0 exists before cmdAggiungi_Click indexes into TabPages.
        If Me.tabRipiena.TabPages.Count = 0 Then
            AggiungiTab(1)
        End If
    End Sub

    Private Sub GestisciImpiantoSelezionato(ByVal ore As Double, ByVal cicli As Double, ByVal idRecordRipiena As Integer)

        ' Se viene selezionato un impianto, controllo se esiste già una pompa cifa sul rapportino
        ' Se non presente, lo chiedo e lo aggiungo se mi viene dato l'ok

        'PRIMA CHECK MATERIALI AUTOMATICI
        repository.CheckMaterialiAutomaticiRipiena(dataModel, idRapportino, idRecordRipiena, cicli)

        Dim um As New MireRen.UtilizzoMacchine

        If um.pompaCifaCaricata(idRapportino) = True Then
            Exit Sub
        Else
            Dim res As DialogResult = MessageBox.Show("Inserire anche la Pompa CIFA?", "Pompa CIFA non caricata", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If res = Windows.Forms.DialogResult.Yes Then
                ' Stops cmdAvanti_Click from opening the summary; DatiRipiena_Shown resets it
                ' whenever the form is shown again.
                selezionatoImpianto = True
                datiMacchine.AggiungiPompaCIFA(ore)
                datiMacchine.Show()
                Me.Hide()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fills each short page with the first control of the page after it, one control per page per
    ''' call, which matches removing one control at a time; e.g. 6,6,1 after a delete on page 0
    ''' becomes 5,6,1, then 6,5,1, then 6,6,0, and the empty third tab is disposed.
    ''' </summary>
    Private Sub RicompattaControlli()
        Dim i As Integer

        For i = 0 To tabRipiena.TabPages.Count - 1
            'PER OGNI TAB
            Dim paginaCorrente As TableLayoutPanel = tabRipiena.TabPages(i).Controls(0)

            If paginaCorrente.Controls.Count < controlliPerPagina And i + 1 < tabRipiena.TabPages.Count Then
                Dim paginaSeguente As TableLayoutPanel = tabRipiena.TabPages(i + 1).Controls(0)

                If paginaSeguente.Controls.Count > 0 Then
                    'PRENDO IL PRIMO CONTROLLO DELLA PAGINA SUCCESSIVA
                    Dim rp As PMControls.ripiena = paginaSeguente.Controls(0)
                    'LO RIMUOVO DALLA PAGINA SUCCESSIVA
                    paginaSeguente.Controls.Remove(rp)
                    'AGGIORNO IL NUMERO DI SCHEDA
                    rp.AggiornaScheda(i)
                    'LO AGGIUNGO ALLA PAGINA CORRENTE
                    paginaCorrente.Controls.Add(rp)

                End If

                If paginaSeguente.Controls.Count = 0 Then
                    'ELIMINO LA TABPAGE SUCCESSIVA
                    paginaSeguente.Dispose()
                    tabRipiena.TabPages(i + 1).Dispose()
                    Exit Sub
                End If
            End If

        Next

    End Sub

    Private Sub cmdAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiungi.Click

        Dim paginaCorrente As TableLayoutPanel
        Dim pagina As Integer


        ' Same page calculation as in CaricaDati.
        pagina = Int(Me.numControlli / controlliPerPagina)

        If tabRipiena.TabPages.Count < pagina + 1 Then
            AggiungiTab(pagina + 1)
            paginaCorrente = tabRipiena.TabPages(pagina).Controls(0)
        Else
            paginaCorrente = tabRipiena.TabPages(pagina).Controls(0)
        End If

        Dim ripiena As New PMControls.ripiena(idRapportino, pagina, DataInserimento)
        AddHandler ripiena.ControlloEliminato, AddressOf Me.ControlloEliminato
        AddHandler ripiena.SelezionatoImpianto, AddressOf Me.GestisciImpiantoSelezionato
        paginaCorrente.Controls.Add(ripiena)
        Me.numControlli += 1
        ' Switches to the page that received the control so the new entry is visible.
        Me.tabRipiena.SelectedIndex = pagina

    End Sub

    Private Sub ControlloEliminato(ByVal sender As PMControls.ripiena, ByVal scheda As Integer)

        ' The scheda value comes from the control itself, as set at construction or by
        ' AggiornaScheda.
        Dim pagina As TableLayoutPanel = tabRipiena.TabPages(scheda).Controls(0)
        pagina.Controls.Remove(sender)
        sender.Dispose()

        ' Decrementing before recompacting keeps the next added control on the last page.
        Me.numControlli -= 1
        Me.RicompattaControlli()


    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click

        For Each tb As TabPage In Me.tabRipiena.TabPages
            Dim groupCentine As TableLayoutPanel = tb.Controls(0)
            'PRIMA SALVO I DATI
            For Each ctrl As PMControls.ripiena In groupCentine.Controls
                ' SalvaDati returns -2 for partly filled data and -1 for a save error; any other
                ' value lets the loop continue, and controls earlier in the loop have already been
                ' saved.
                Select Case ctrl.SalvaDati
                    Case -2
                        'RIEMPIMENTO PARZIALE
                        MsgBox("Dati incompleti, compilare tutti i campi e riprovare.", vbInformation, "Dati mancanti")
                        Exit Sub
                    Case -1
                        'ERRORE SALVATAGGIO
                        MsgBox("Errore nell'inserimento dei dati relativi ai mezzi da ripiena!", vbCritical, "Errore inserimento")
                        Exit Sub
                    Case Else
                End Select
            Next
        Next

        'AVANTI
        If Me.modModifica Then
            'CASO MODIFICA
            DettagliRapportino.RefreshMezzi()
            DettagliRapportino.MdiParent = frmMain
            DettagliRapportino.Show()
            DettagliRapportino.WindowState = FormWindowState.Maximized
            Me.Close()
        Else
            'SE NON CI SONO IMPIANTI, APRO LA SCHEDA RIEPILOGO
            If Not Me.selezionatoImpianto And (tipoLavoro = "RIPIENA" Or tipoLavoro = "BATTUTI") Then
                RiepilogoParziale.MdiParent = frmMain
                RiepilogoParziale.Show()
                RiepilogoParziale.WindowState = FormWindowState.Maximized
                Me.Hide()
            End If
        End If

    End Sub

    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click

        datiMateriale.Show()
        datiMateriale.WindowState = FormWindowState.Maximized
        Me.Hide()

    End Sub

    Private Sub DatiRipiena_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        selezionatoImpianto = False
        Me.WindowState = FormWindowState.Maximized

        'COLORI DEMO
        If My.Settings.Item("DemoVersion") Then
            Me.BackColor = Color.DarkGreen
        End If

    End Sub

End Class
