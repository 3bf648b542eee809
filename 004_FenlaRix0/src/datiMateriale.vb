' Shows the material usages of a report as card controls spread over tab pages, each page holding
' a TableLayoutPanel as its first control, and saves them when the user moves on. CaricaDati fills
' the pages from an existing report and switches the form into edit mode. AggiungiMateriali
' appends cards for materials chosen in the selection form. Both place a card by dividing the
' running counter numMateriali by materialiPerPagina. Deleting a card raises ControlloEliminato,
' which pulls later cards back through RicompattaControlli so pages stay filled in order.
Imports LinqDataAccess
Imports LinqDataAccess.Produzione.Model
Imports EVNODOR.Controls
Imports PMControls

Public Class datiMateriale
    Dim numMateriali As Integer 'n° progressivo della scheda del controllo utilizzoMateriale aggiunto all'interno dell'apposito tabPage
    Const materialiPerPagina As Integer = 9 'Massimo n° di materiali da mostrare per tab
    Dim datiMateriali As New Materiali 'variabile che contiene l'elenco dei materiali inseriti
    Dim modModifica As Boolean 'indica se il form è acceduto nella modalità modifica dati rapportino

    ''' <summary>
    ''' Rebuilds the pages from the report's rows. The report id is kept in idRapportino so that
    ''' cards added later through AggiungiMateriali belong to the same report.
    ''' </summary>
    Public Sub CaricaDati(ByVal rapportino As rapportino)
        idRapportino = rapportino.id
        Dim nPagineDaAggiungere As Integer 'determina il n° di tabPages da aggiungere al controllo
        Dim tabella As TableLayoutPanel
        ' Starting at 1 puts 8 cards on the first page: materials 1 to 8 give Int(n/9) = 0, while
        ' the 9th gives Int(9/9) = 1, the second page.
        numMateriali = 1

        ' Empties every table before reloading, then compacts so that empty trailing pages are
        ' disposed.
        If tabMateriali.TabPages.Count > 0 Then
            For n As Integer = 0 To tabMateriali.TabPages.Count - 1
                tabMateriali.TabPages(n).Controls(0).Controls.Clear()
            Next
            'Rimuove i tabbedPages (tranne uno)
            RicompattaControlli()
        End If

        For Each materiale As utilizzo_materiale In rapportino.utilizzo_materiale

            With materiale
                nPagineDaAggiungere = Int(numMateriali / materialiPerPagina)
                ' A page is created only when the computed index is past the last existing page,
                ' so at most one page is added per material.
                If tabMateriali.TabPages.Count < nPagineDaAggiungere + 1 Then
                    AggiungiTab(nPagineDaAggiungere + 1)
                    tabella = tabMateriali.TabPages(nPagineDaAggiungere).Controls(0)
                Else
                    tabella = tabMateriali.TabPages(nPagineDaAggiungere).Controls(0)
                End If

                ' The existing row id and the page index are handed to the card; the page index is
                ' what it reports back when it is deleted.
                Dim nuovoMateriale As New utilizzoMateriale(.id, rapportino.id, nPagineDaAggiungere, .materiale, .materiale1.descrizione, rapportino.data, .quantita, False)
                AddHandler nuovoMateriale.ControlloEliminato, AddressOf ControlloEliminato
                nuovoMateriale.Width = 270
                nuovoMateriale.Height = 140
                tabella.Controls.Add(nuovoMateriale)
                numMateriali += 1
            End With
        Next

        ' Only this method sets edit mode, which makes cmdAvanti return to DettagliRapportino
        ' instead of continuing the entry sequence. The back button is hidden because that
        ' sequence is not being followed.
        modModifica = True
        cmdIndietro.Visible = False
    End Sub


    ''' <summary>
    ''' Every page gets a TableLayoutPanel as Controls(0); all other methods read the cards through
    ''' that index. With three columns, cards fill each row left to right before starting a new row.
    ''' </summary>
    Private Sub AggiungiTab(ByVal numeroPagina As Integer)
        Dim nuovaScheda As New TabPage("Pagina n° " & numeroPagina)
        Dim tabella As New TableLayoutPanel()

        tabella.Dock = DockStyle.Fill
        tabella.ColumnCount = 3
        tabella.RowCount = 1

        nuovaScheda.Controls.Add(tabella)
        tabMateriali.TabPages.Add(nuovaScheda)
    End Sub

    ''' <summary>
    ''' The header is built from globally held shift, site and work data, and the first page is
    ''' created so that AggiungiMateriali always has a table to write into.
    ''' </summary>
    Private Sub datiMateriale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate) & " - " & descrizioneCantiere & " - " & descrizioneLavoro

        AggiungiTab(1)
    End Sub

    ''' <summary>
    ''' Moves at most one card per page per call, which matches single deletions. If page 0 drops
    ''' from 9 to 8 cards, the first card of page 1 moves up, and the loop then lets page 1 pull
    ''' from page 2, so the gap ripples to the end.
    ''' </summary>
    Private Sub RicompattaControlli()
        Dim pagina As Integer
        Dim TabellaPrecedente As TableLayoutPanel
        Dim TabellaCorrente As TableLayoutPanel
        For pagina = 0 To tabMateriali.TabPages.Count - 1
            'Controlla se la riga che precede quella corrente possiede ancora spazio per inserirvi controlli
            TabellaPrecedente = tabMateriali.TabPages(pagina).Controls(0)
            If TabellaPrecedente.Controls.Count < materialiPerPagina And (pagina + 1) < tabMateriali.TabPages.Count Then
                ' Se i controlli sulla pagina precedente sono inferiori al limite consentito e ci sono ancora pagine 
                ' controlla se ci sono controlli da spostare da quelle successive
                '«««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««
                TabellaCorrente = tabMateriali.TabPages((pagina + 1)).Controls(0)
                If TabellaCorrente.Controls.Count > 0 Then
                    'esiste almeno un controllo da trasferire ...
                    Dim controllo As utilizzoMateriale = TabellaCorrente.Controls(0)
                    TabellaCorrente.Controls.Remove(controllo)
                    ' The moved card must learn its new page index, or its later deletion would
                    ' look in the wrong table.
                    controllo.AggiornaScheda(pagina)
                    TabellaPrecedente.Controls.Add(controllo)
                End If
                ' Stopping right after disposing a page avoids indexing past the shrunken TabPages
                ' collection.
                If TabellaCorrente.Controls.Count = 0 Then
                    ' Non ci sono controlli da spostare pertanto elimina la tab relativa alla pagina corrente
                    TabellaCorrente.Dispose()
                    tabMateriali.TabPages(pagina + 1).Dispose()
                    Exit For
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Continues numbering from numMateriali. If CaricaDati was never called the counter starts at
    ''' 0, so the first page takes materials 0 to 8, nine cards, before Int(9/9) moves on to page 1.
    ''' </summary>
    Public Sub AggiungiMateriali(ByVal elencoMateriali As ArrayList)
        Dim NumPagine As Integer 'determina il n° di tabPages presenti all'interno del controlo
        Dim tabella As TableLayoutPanel = Nothing
        Dim nuovoMateriale As utilizzoMateriale = Nothing

        For Each m As Materiali.materiale In elencoMateriali
            NumPagine = Int(numMateriali / materialiPerPagina)
            If tabMateriali.TabPages.Count < NumPagine + 1 Then
                AggiungiTab(NumPagine + 1)
                tabella = tabMateriali.TabPages(NumPagine).Controls(0)
            Else
                tabella = tabMateriali.TabPages(NumPagine).Controls(0)
            End If
            ' This overload takes no row id, unlike the one in CaricaDati, and uses the global
            ' entry date.
            nuovoMateriale = New utilizzoMateriale(idRapportino, NumPagine, m.id, m.descrizione, DataInserimento, False)
            nuovoMateriale.Width = 270
            nuovoMateriale.Height = 140
            AddHandler nuovoMateriale.ControlloEliminato, AddressOf ControlloEliminato
            tabella.Controls.Add(nuovoMateriale)
            numMateriali += 1
            ' Shows the page that received the latest card.
            tabMateriali.SelectedIndex = NumPagine
        Next
    End Sub

    Private Sub cmdAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiungi.Click
        ' Each work type fills the selection list with a different set of flags. RIPIENA and
        ' BATTUTI share one set, as do SCAVO and ESPLORAZIONE. For any other type the form is
        ' shown without being refilled.
        Select Case tipoLavoro
            Case "PRODUZIONE"
                frmSceltaMateriale.PopolaElenco(False, True, False, False, False)

            Case "RIPIENA"
                frmSceltaMateriale.PopolaElenco(False, False, True, False, False)

            Case "SCAVO"
                frmSceltaMateriale.PopolaElenco(True, False, False, False, False)

            Case "BATTUTI"
                frmSceltaMateriale.PopolaElenco(False, False, True, False, False)

            Case "ESPLORAZIONE"
                frmSceltaMateriale.PopolaElenco(True, False, False, False, False)

            Case "MANUTENZIONE"
                frmSceltaMateriale.PopolaElenco(False, False, False, True, False)
        End Select

        frmSceltaMateriale.Show()
        frmSceltaMateriale.TopMost = True
    End Sub
    ''' <summary>
    ''' Handler for a card's deletion; scheda is the page index the card holds. The counter is
    ''' decremented before compacting so new cards are placed after the remaining ones.
    ''' </summary>
    Private Sub ControlloEliminato(ByVal sender As utilizzoMateriale, ByVal scheda As Integer)
        Dim tabella As TableLayoutPanel = tabMateriali.TabPages(scheda).Controls(0)
        tabella.Controls.Remove(sender)
        sender.Dispose()
        numMateriali -= 1
        RicompattaControlli()
    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        'Salva tutti gli inserimenti
        Dim tabella As TableLayoutPanel

        ' Saves card by card and stops at the first card returning -2 or -1. Cards already saved
        ' before it stay saved, and the form does not navigate.
        For Each pagina As TabPage In tabMateriali.TabPages
            tabella = pagina.Controls(0) 'legge la tabella contenuta all'interno del TabPage
            For Each utilizzo As utilizzoMateriale In tabella.Controls
                Dim esito As Integer = utilizzo.SalvaDati
                Select Case esito
                    Case -2 'Dati incompleti
                        MsgBox("Dati incompleti, compilare tutti i campi e riprovare.", MsgBoxStyle.Information, "Dati mancanti")
                        Exit Sub
                    Case -1 'Errore durante il salvataggio
                        MsgBox("Errore nell'inserimento dei dati relativi all'utilizzo dei materiali di consumo!", MsgBoxStyle.Critical, "Errore inserimento")
                        Exit Sub
                End Select
            Next
        Next

        ' Se il form è stato aperto in modalità modifica rapportino ritorna ai dettagli
        '««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««««
        If modModifica = True Then
            DettagliRapportino.RefreshMateriali()
            DettagliRapportino.MdiParent = frmMain
            DettagliRapportino.Show()
            DettagliRapportino.WindowState = FormWindowState.Maximized
            Me.Close()
            Exit Sub
        End If

        ' Outside edit mode, the next form in the sequence depends on the work type.
        Select Case tipoLavoro
            Case "RIPIENA", "BATTUTI"
                DatiRipiena.MdiParent = frmMain
                DatiRipiena.selezionatoImpianto = False 'indica al form DatiRipiena di non effettuare dei controlli su qualche componente
                DatiRipiena.Show()
                DatiRipiena.WindowState = FormWindowState.Maximized
                Me.Hide()

            Case "SCAVO"
                DatiScavoRampe.MdiParent = frmMain
                DatiScavoRampe.Show()
                DatiScavoRampe.WindowState = FormWindowState.Maximized

            Case Else  '"PRODUZIONE", "MANUTENZIONE", "ESPLORAZIONE"
                RiepilogoParziale.MdiParent = frmMain
                RiepilogoParziale.Show()
                RiepilogoParziale.WindowState = FormWindowState.Maximized
                Me.Hide()
        End Select
    End Sub

    ''' <summary>
    ''' Goes back to the explosives step, which comes before this one in the entry sequence.
    ''' </summary>
    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        datiEsplosivo.Show()
        datiEsplosivo.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Maximizes the form each time it is shown. The DemoVersion setting marks the window with a
    ''' green background.
    ''' </summary>
    Private Sub datiMateriale_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.WindowState = FormWindowState.Maximized
        If My.Settings.Item("DemoVersion") Then Me.BackColor = Color.DarkGreen
    End Sub

End Class
