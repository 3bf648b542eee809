Imports PMControls

Public Class datiEsplosivo

    ''' <summary>
    ''' Numero totale degli esplosivi
    ''' </summary>
    Private numEsplosivi As Integer
    ''' <summary>
    ''' Numero di esplosivi massimi da inserire per pagina
    ''' </summary>
    Private Const esplosiviPerPagina As Integer = 9
    ''' <summary>
    ''' Boolean che determina se il form è stato aperto in modalità modifica
    ''' </summary>
    Private modModifica As Boolean

    ''' <summary>
    ''' Each page holds one three-column TableLayoutPanel as its only control. The rest of the form
    ''' reaches it as Controls(0), so nothing may be added to the page before it.
    ''' </summary>
    Private Sub AggiungiTab(ByVal numeroPagina As Integer)
        'Aggiunge una tab al TabControl e ci mette all'interno un tableLayoutPanel
        Dim tp As New TabPage("Pagina n° " & numeroPagina)
        Dim tbl As New TableLayoutPanel()
        tbl.Dock = DockStyle.Fill
        ' Starting with one row, added entries grow new rows, so nine entries fill three rows of
        ' three.
        tbl.ColumnCount = 3
        tbl.RowCount = 1
        tp.Controls.Add(tbl)

        tabEsplosivi.TabPages.Add(tp)
    End Sub

    Public Sub CaricaDati(ByVal rapportino As LinqDataAccess.Produzione.Model.rapportino)
        ' Entries added later through cmdAggiungi take their report id from this shared variable.
        mdlVariabili.idRapportino = rapportino.id

        Dim esplosivo As PMControls.utilizzoEsplosivo

        ' The counter starts at 1 here, so entries 1 to 8 land on page index 0 and the ninth on
        ' index 1.
        numEsplosivi = 1

        Dim pag As Integer
        Dim tbl As TableLayoutPanel

        'pulisco le tab
        If tabEsplosivi.TabPages.Count > 0 Then
            For i = 0 To tabEsplosivi.TabPages.Count - 1
                tabEsplosivi.TabPages(i).Controls(0).Controls.Clear()
            Next

            ' With every page now empty, this drops the page after the first, if any, and keeps
            ' page 0 for reloading.
            RicompattaControlli()
        End If

        'carico gli esplosivi
        For Each exp In rapportino.utilizzo_esplosivo
            With exp
                ' Example: counter 17 gives Int(17 / 9) = 1, the second tab, titled "Pagina n° 2".
                pag = CInt(Int(numEsplosivi / esplosiviPerPagina))
                If Me.tabEsplosivi.TabPages.Count < pag + 1 Then
                    'devo aggiungere una tab, con dentro un tablelayoutpanel
                    Me.AggiungiTab(pag + 1)
                    tbl = DirectCast(tabEsplosivi.TabPages(pag).Controls(0), TableLayoutPanel)
                Else
                    'Ho l'oggetto tableLayoutPanel per la tab attuale
                    tbl = DirectCast(tabEsplosivi.TabPages(pag).Controls(0), TableLayoutPanel)
                End If

                'istanzio il controllo
                esplosivo = New PMControls.utilizzoEsplosivo(.id, rapportino.id, pag, rapportino.data, .esplosivo1.descrizione, .quantita.Value)

                ' The handler receives the page index given to the constructor, so it must match
                ' the tab the entry is put in.
                AddHandler esplosivo.ControlloEliminato, AddressOf Me.ControlloEliminato
                esplosivo.Width = 270
                esplosivo.Height = 140
                'lo aggiungo alla tabella
                tbl.Controls.Add(esplosivo)

                numEsplosivi += 1
            End With
        Next

        ' Edit mode hides the back button and makes cmdAvanti return to the report details instead
        ' of going to the materials step.
        modModifica = True
        cmdIndietro.Visible = False
    End Sub

    Private Sub datiEsplosivo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate) & " - " & descrizioneCantiere & " - " & descrizioneLavoro

        'Aggiungo automaticamente una tab
        If Me.tabEsplosivi.TabPages.Count = 0 Then
            Me.AggiungiTab(1)
        End If
    End Sub

    Private Sub RicompattaControlli()
        'Avvio un ciclo per ricompattare gli esplosivi nelle tab
        Dim i As Integer
        Dim tbl As TableLayoutPanel
        Dim tblNext As TableLayoutPanel

        For i = 0 To tabEsplosivi.TabPages.Count - 1
            tbl = DirectCast(tabEsplosivi.TabPages(i).Controls(0), TableLayoutPanel)

            ' 9 matches esplosiviPerPagina. Each pass moves at most one entry back from the next
            ' page.
            If tbl.Controls.Count < 9 And i + 1 < tabEsplosivi.TabPages.Count Then
                'Resta spazio vuoto, ricompatto
                tblNext = DirectCast(tabEsplosivi.TabPages(i + 1).Controls(0), TableLayoutPanel)
                If tblNext.Controls.Count > 0 Then
                    'Ricompatto
                    Dim ctrl As PMControls.utilizzoEsplosivo = DirectCast(tblNext.Controls(0), PMControls.utilizzoEsplosivo)

                    tblNext.Controls.Remove(ctrl)
                    ' Updates the page index the entry reports when deleted, so ControlloEliminato
                    ' looks in the right tab.
                    ctrl.AggiornaScheda(i)

                    tbl.Controls.Add(ctrl)
                End If

                If tblNext.Controls.Count = 0 Then
                    'Ho esaurito gli esplosivi da ricompattare, elimino le tab vecchie
                    tblNext.Dispose()
                    ' Disposing the page also takes it out of the TabControl. Exit For stops after
                    ' one emptied page.
                    tabEsplosivi.TabPages(i + 1).Dispose()
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub cmdAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiungi.Click
        'Trovo in quale tab devo inserire il controllo
        Dim pag As Integer = CInt(Int(numEsplosivi / esplosiviPerPagina))

        Dim tbl As TableLayoutPanel

        If Me.tabEsplosivi.TabPages.Count < pag + 1 Then
            'devo aggiungere una tab, con dentro un tablelayoutpanel
            Me.AggiungiTab(pag + 1)
            tbl = DirectCast(tabEsplosivi.TabPages(pag).Controls(0), TableLayoutPanel)
        Else
            'Ho l'oggetto tableLayoutPanel per la tab attuale
            tbl = DirectCast(tabEsplosivi.TabPages(pag).Controls(0), TableLayoutPanel)
        End If


        'Aggiungo un nuovo controllo utilizzoEsplosivo
        Dim esplosivo As New PMControls.utilizzoEsplosivo(idRapportino, pag, DataInserimento)
        esplosivo.Width = 270
        esplosivo.Height = 140
        AddHandler esplosivo.ControlloEliminato, AddressOf Me.ControlloEliminato
        'lo aggiungo alla tabella
        tbl.Controls.Add(esplosivo)

        numEsplosivi += 1
        tabEsplosivi.SelectedIndex = pag
    End Sub


    Private Sub ControlloEliminato(ByVal sender As utilizzoEsplosivo, ByVal scheda As Integer)
        'Rimuovo da questo lato il controllo sender
        Dim tbl As TableLayoutPanel = DirectCast(tabEsplosivi.TabPages(scheda).Controls(0), TableLayoutPanel)
        tbl.Controls.Remove(sender)
        sender.Dispose()
        ' Lowering the counter keeps the page computed by the next add in step with the entries
        ' left.
        numEsplosivi -= 1

        RicompattaControlli()
    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        Dim tbl As TableLayoutPanel

        'Salvo tutti gli esplosivi
        For Each tb As TabPage In Me.tabEsplosivi.TabPages
            tbl = DirectCast(tb.Controls(0), TableLayoutPanel)
            For Each esp As PMControls.utilizzoEsplosivo In tbl.Controls
                'salvo i dati
                Select Case esp.SalvaDati()
                    Case -1
                        'Errore inserimento
                        MsgBox("Errore nell'inserimento dei dati utilizzo esplosivo!", MsgBoxStyle.Critical, "Errore inserimento")
                        Exit Sub
                    Case -2
                        'Dati incompleti
                        MsgBox("Dati incompleti, compilare tutti i campi e riprovare.", MsgBoxStyle.Information, "Dati mancanti")
                        Exit Sub
                End Select
            Next esp
        Next tb

        If modModifica Then
            'Apro a tutto schermo il form principale
            DettagliRapportino.RefreshEsplosivo()
            DettagliRapportino.MdiParent = frmMain
            DettagliRapportino.Show()
            DettagliRapportino.WindowState = FormWindowState.Maximized

            ' In edit mode the form is closed. Otherwise it is only hidden, keeping its entries.
            Me.Close()
        Else
            'Apro a tutto schermo dato_materiale
            datiMateriale.MdiParent = frmMain
            datiMateriale.Show()
            datiMateriale.WindowState = FormWindowState.Maximized

            Me.Hide()
        End If
    End Sub

    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        Me.Hide()
        datiMacchine.Show()
        datiMacchine.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub datiEsplosivo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Maximized

        If CBool(My.Settings.Item("DemoVersion")) Then
            Me.BackColor = Color.DarkGreen
        End If
    End Sub
End Class
