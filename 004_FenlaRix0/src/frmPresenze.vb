' Collects an attendance status for each worker of the current shift, with one StatoPresenza
' control per worker placed six to a tab page in a three-column, two-row grid. CaricaOperai fills
' the pages the first time. AggiornaOperaiVisualizzati later matches them to ElencoOperaiTurno: it
' removes controls for dropped workers, compacts the pages with RicompattaControlli and appends
' controls for new workers, keeping numOperai in step with the controls placed. cmdAvanti saves
' every control only once none reports state -1, then opens frmMenuProduzione; cmdIndietro goes
' back to frmSelezioneOperai.
Imports MireRen
Imports PMControls

Public Class frmPresenze

    Const maxPerPagina As Integer = 9

    Private log As PMControls.Logger
    ''' <summary>
    ''' Set to True when the user goes back to worker selection; this form never resets it.
    ''' </summary>
    Public operaiModificati As Boolean

    ''' <summary>
    ''' Count of controls placed, from which the next control's page index is derived, so every
    ''' removal must decrement it.
    ''' </summary>
    Private numOperai As Integer
    ''' <summary>
    ''' Six fills the 3×2 grid built by AggiungiTab. For example, the 13th worker (numOperai 12)
    ''' goes to page index Int(12 / 6) = 2.
    ''' </summary>
    Const operaiPerPagina As Integer = 6

    ''' <summary>
    ''' numeroPagina is one-based and only sets the caption. Pages are always appended, so callers
    ''' add one only when the index they need equals the current page count.
    ''' </summary>
    Private Sub AggiungiTab(ByVal numeroPagina As Integer)
        'aggiunge un tabPage al TabControl 'TabellaPresenze'
        Dim x As New TabPage("Pagina n° " & numeroPagina)
        Dim nuovaGriglia As New TableLayoutPanel
        Dim nuovoStile As New ColumnStyle
        nuovaGriglia.Dock = DockStyle.Fill
        nuovaGriglia.ColumnCount = 3
        nuovaGriglia.RowCount = 2
        nuovoStile.SizeType = SizeType.Percent
        ' Int(100.0 / 3) gives 33, so each of the three columns is sized at 33 percent.
        nuovoStile.Width = Int(100.0 / nuovaGriglia.ColumnCount)
        For indiceColonna As Integer = 1 To nuovaGriglia.ColumnCount
            nuovaGriglia.ColumnStyles.Add(New ColumnStyle(nuovoStile.SizeType, nuovoStile.Width))
        Next
        ' The grid must be the page's first control, because every other method reads it as
        ' Controls(0).
        x.Controls.Add(nuovaGriglia)
        Me.TabellaPresenze.TabPages.Add(x)
    End Sub

    ''' <summary>
    ''' Pulls controls from the start of the next page into any page holding fewer than 6 until it is
    ''' full, so gaps left by removed workers are filled from later pages.
    ''' </summary>
    Private Sub RicompattaControlli()
        For i As Integer = 0 To Me.TabellaPresenze.TabPages.Count - 1
            Dim primoTab As TableLayoutPanel = Me.TabellaPresenze.TabPages(i).Controls(0)
            If primoTab.Controls.Count < 6 And i + 1 < Me.TabellaPresenze.TabPages.Count Then
                'pesca il tab successivo
                Dim secondoTab As TableLayoutPanel = Me.TabellaPresenze.TabPages(i + 1).Controls(0)
                'verifica se contiene dei controlli, in caso pesca il primo e sposta le proprietà nel tab in analisi
                While primoTab.Controls.Count < 6 And secondoTab.Controls.Count > 0
                    Dim controlloSpostato As StatoPresenza = secondoTab.Controls(0)
                    secondoTab.Controls.Remove(controlloSpostato)
                    ' Gives the moved control its new page index, matching the numeroTab passed to
                    ' its constructor.
                    controlloSpostato.AggiornaScheda(i)
                    primoTab.Controls.Add(controlloSpostato)
                    controlloSpostato.Dock = DockStyle.Fill
                End While
                If secondoTab.Controls.Count = 0 Then
                    'tab terminati
                    secondoTab.Dispose()
                    ' Disposing the emptied page takes it out of TabPages and shifts later
                    ' indices, so the loop ends here instead of running on with a stale count.
                    Me.TabellaPresenze.TabPages(i + 1).Dispose()
                    Exit For
                End If

            End If
        Next
    End Sub

    Private Sub frmPresenze_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)
        Me.lblIstruzioni.Text = "Selezionare per ogni operaio lo stato (presente, malattia, ferie, ecc...)" & vbNewLine
        Me.lblIstruzioni.Text &= "Solo gli operai selezionati come presenti saranno disponibili per l'assegnazione ai cantieri o ad "
        Me.lblIstruzioni.Text &= "altri lavori."
    End Sub

    Private Sub ControlloEliminato(ByVal sender As PMControls.StatoPresenza)
        For Each scheda As TabPage In Me.TabellaPresenze.TabPages
            Dim scheda2 As TableLayoutPanel = scheda.Controls(0)
            Try
                scheda2.Controls.Remove(sender)
            Catch ex As Exception

            End Try

        Next
    End Sub

    Public Sub CaricaOperai()
        numOperai = 0
        ' Wraps the shared values in an anonymous object so the body can read them as
        ' .ElencoOperaiTurno and so on. The object takes them as they are when the block starts.
        With New With {ElencoOperaiTurno, ElencoCompletoOperai, idTurnoCorrente, DataInserimento}
            For Each g As operaio In .ElencoOperaiTurno.Values
                ' Integer page index, e.g. numOperai 7 gives Int(1.1666) = 1, the second page.
                Dim numeroTab As Integer = Int(numOperai / operaiPerPagina)
                Dim controlloOperaio As New StatoPresenza(g.getMatricola, g.GetCognome, g.GetNome, .idTurnoCorrente, .DataInserimento, numeroTab)
                ' Workers are placed in order, so the needed page is at most one past the last and
                ' adding a single page is enough.
                If Me.TabellaPresenze.TabPages.Count < numeroTab + 1 Then AggiungiTab(numeroTab + 1)
                Dim scheda As TableLayoutPanel = Me.TabellaPresenze.TabPages(numeroTab).Controls(0)
                scheda.Controls.Add(controlloOperaio)
                ' Marks the worker as shown, so AggiornaOperaiVisualizzati will not add a second
                ' control for it.
                g.ControlloPresenzaInserito()
                numOperai += 1
            Next
        End With
    End Sub

    Public Sub AggiornaOperaiVisualizzati()
        With New With {ElencoOperaiTurno, ElencoCompletoOperai, idTurnoCorrente, DataInserimento}
            'rimuove gli operai non più selezionati
            For Each scheda As TabPage In Me.TabellaPresenze.TabPages
                Dim schedaControlli As TableLayoutPanel = scheda.Controls(0)
                ' Iterates over a copy because controls are removed from the live collection
                ' inside the loop.
                For Each controllo As PMControls.StatoPresenza In New ArrayList(schedaControlli.Controls)
                    Dim okEsistente As Boolean = False
                    For Each g As operaio In .ElencoOperaiTurno.Values
                        If g.getMatricola = controllo.GetMatricola Then okEsistente = True
                    Next
                    If okEsistente = False Then
                        ' Looked up in the complete list because the worker is no longer in the
                        ' shift list.
                        Dim operaio As operaio = .ElencoCompletoOperai.Item(controllo.GetMatricola)
                        operaio.ControlloPresenzaRimosso()
                        controllo.EliminaControllo()
                        numOperai -= 1
                        schedaControlli.Controls.Remove(controllo)
                    End If
                Next
            Next
            'ricostruisce la tabella (scorrendola tutta e rimuovendola)
            RicompattaControlli()
            'riaggiunge gli operai nuovi 
            For Each g As operaio In .ElencoOperaiTurno.Values
                ' Only workers without a control get one, placed from the page that the
                ' decremented numOperai points to.
                If g.ControlloPresenzaEsistente = False Then
                    Dim numeroTab As Integer = Int(numOperai / operaiPerPagina)
                    Dim controlloOperaio As New StatoPresenza(g.getMatricola, g.GetCognome, g.GetNome, .idTurnoCorrente, .DataInserimento, numeroTab)
                    If Me.TabellaPresenze.TabPages.Count < numeroTab + 1 Then AggiungiTab(numeroTab + 1)
                    Dim scheda As TableLayoutPanel = Me.TabellaPresenze.TabPages(numeroTab).Controls(0)
                    scheda.Controls.Add(controlloOperaio)
                    g.ControlloPresenzaInserito()
                    numOperai += 1
                End If
            Next
        End With
    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        For Each scheda As TabPage In Me.TabellaPresenze.TabPages
            Dim schedaControlli As TableLayoutPanel = scheda.Controls(0)
            For Each controllo As PMControls.StatoPresenza In schedaControlli.Controls
                ' A state of -1 stops the click at the first such worker. This check covers every
                ' page before any SalvaDati runs, so a blocked click saves nothing.
                If controllo.RestituisciStato = -1 Then
                    MsgBox("Dettagli non specificati per " & controllo.GetNominativo)
                    Exit Sub
                End If
            Next
        Next
        'salva tutte le modifiche su db
        For Each scheda As TabPage In Me.TabellaPresenze.TabPages
            Dim schedaControlli As TableLayoutPanel = scheda.Controls(0)
            For Each controllo As PMControls.StatoPresenza In schedaControlli.Controls
                controllo.SalvaDati()
            Next
        Next
        'apre il fomr successivo
        frmMenuProduzione.MdiParent = frmMain
        ' Opens the next form as a child of frmMain. This form is hidden rather than closed, so
        ' its controls and choices are still there when the user comes back.
        frmMenuProduzione.Show()
        frmMenuProduzione.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        'torna alla selezione degli operai
        Me.operaiModificati = True
        ' Block states are rechecked before the selection form is shown again.
        frmSelezioneOperai.RicontrollaBlocchi()
        frmSelezioneOperai.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Asks each worker's control to recheck its own block, across all pages.
    ''' </summary>
    Public Sub VerificaBlocchi()
        For Each scheda As TabPage In Me.TabellaPresenze.TabPages
            Dim schedaControlli As TableLayoutPanel = scheda.Controls(0)
            For Each controllo As PMControls.StatoPresenza In schedaControlli.Controls
                controllo.VerificaBlocco()
            Next
        Next
    End Sub

    Private Sub frmPresenze_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Maximized only once shown. The DemoVersion setting turns the background dark green.
        Me.WindowState = FormWindowState.Maximized
        If My.Settings("DemoVersion") Then Me.BackColor = Color.DarkGreen
    End Sub
End Class
