Imports System.Data.Entity
Imports System.Windows.Forms
Imports PMControls

Public Class datiMacchine
    Dim numMacchine As Integer
    ''' <summary>
    ''' Nine entries per page; every page index below is derived from this value by truncated
    ''' division of numMacchine.
    ''' </summary>
    Const macchinePerPagina As Integer = 9
    Dim modModifica As Boolean

    Private Sub AggiungiTab(ByVal numeroPagina As Integer)
        Dim tp As New TabPage("Pagina n° " & numeroPagina)
        Dim tlp As New TableLayoutPanel
        tlp.Dock = DockStyle.Fill
        ' With three columns and the default AddRows grow style, the panel adds rows as entries
        ' are added, so nine entries fill a 3x3 grid.
        tlp.ColumnCount = 3
        tlp.RowCount = 1
        ' Every page must keep this panel as its first control: the rest of the form reads
        ' Controls(0) of each page as a TableLayoutPanel.
        tp.Controls.Add(tlp)
        tabMacchine.TabPages.Add(tp)
    End Sub

    Private Sub datiMacchine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate) & " - " & descrizioneCantiere & " - " & descrizioneLavoro

        AggiungiTab(1)

    End Sub


    Public Sub CaricaDati(ByVal rapportino As LinqDataAccess.Produzione.Model.rapportino)
        ' New entries added later with cmdAggiungi are linked to this id.
        idRapportino = rapportino.id

        numMacchine = 1

        Dim l As utilizzoMacchina
        Dim pagina, j As Integer
        Dim tlp As TableLayoutPanel

        'alcuna operazione speciale per i dati presenti nel database
        If tabMacchine.TabPages.Count > 0 Then
            For j = 0 To tabMacchine.TabPages.Count - 1
                tabMacchine.TabPages(j).Controls(0).Controls.Clear()
            Next
            RicompattaControlli()
        End If


        For Each ut As LinqDataAccess.Produzione.Model.utilizzo_macchine In rapportino.utilizzo_macchine
            With ut
                ' Int truncates the division, e.g. 8/9 gives page 0, 9/9 gives page 1, 17/9 gives
                ' page 1 and 18/9 gives page 2.
                pagina = Int(numMacchine / macchinePerPagina)
                If tabMacchine.TabPages.Count < pagina + 1 Then
                    AggiungiTab(pagina + 1)
                    tlp = tabMacchine.TabPages(pagina).Controls(0)
                Else
                    tlp = tabMacchine.TabPages(pagina).Controls(0)
                End If
                l = New utilizzoMacchina(.id, rapportino.id, pagina, .macchine.descrizione, .ore, rapportino.data, .FK_Attivita)
                ' Without this handler, removing an entry would not update numMacchine or
                ' reorganise the pages.
                AddHandler l.ControlloEliminato, AddressOf ControlloEliminato
                l.Width = 340
                l.Height = 170
                tlp.Controls.Add(l)
                numMacchine += 1
            End With
        Next
        ' In modification mode, confirming returns to the report details and closes this form;
        ' going back is not offered.
        modModifica = True
        cmdIndietro.Visible = False

    End Sub

    Private Sub RicompattaControlli()
        Dim i As Integer
        Dim tbtbMigrazione, tbtbCorr As TableLayoutPanel
        Dim ctrl As utilizzoMacchina

        'per ogni tab page presente
        For i = 0 To tabMacchine.TabPages.Count - 1
            'prendiamo il pannello presente sulla pagina corrente
            tbtbCorr = tabMacchine.TabPages(i).Controls(0)
            'se sulla pagina ci sono meno di 9 controlli, e esiste una pagina successiva ....
            If tbtbCorr.Controls.Count < macchinePerPagina And i + 1 < tabMacchine.TabPages.Count Then
                'prendiamo il pannello presente sulla pagina successiva
                tbtbMigrazione = tabMacchine.TabPages(i + 1).Controls(0)
                'se è presente almeno un controllo
                If tbtbMigrazione.Controls.Count > 0 Then
                    'prendiamo il controllo meno recente della pagina successiva
                    ctrl = tbtbMigrazione.Controls(0)
                    'lo togliamo da tale pannello
                    tbtbMigrazione.Controls.Remove(ctrl)
                    'lo inseriamo nel pannello attuale
                    ctrl.AggiornaScheda(i)
                    ' The page index is updated before the move because ControlloEliminato uses
                    ' the index the entry reports to find its panel.
                    tbtbCorr.Controls.Add(ctrl)
                End If
                'se a seguito di quanto fatto in precedenza il pannello sulla pagina successiva è vuoto, lo rimuoviamo insieme alla sua pagina
                If tbtbMigrazione.Controls.Count = 0 Then
                    tbtbMigrazione.Dispose()
                    ' Disposing the page also removes it from the TabControl.
                    tabMacchine.TabPages(i + 1).Dispose()
                    'abbiamo tolto una pagina quindi si esce dal ciclo di riorganizzazione
                    'visto che, non avendo rimosso un controllo dalla pagina corrente, non è necessario riorganizzare tutte le pagine successive.
                    Exit For
                End If
            End If
        Next
    End Sub


    Private Sub cmdAggiungi_Click(sender As Object, e As EventArgs) Handles cmdAggiungi.Click
        Dim pagina As Integer
        Dim tlp As TableLayoutPanel
        'verifichiamo se per il numero di macchine presenti è possibile aggiungere una tab, nel caso, la aggiungiamo
        pagina = Int(numMacchine / macchinePerPagina)
        If tabMacchine.TabPages.Count < pagina + 1 Then
            AggiungiTab(pagina + 1)
            tlp = tabMacchine.TabPages(pagina).Controls(0)
        Else
            tlp = tabMacchine.TabPages(pagina).Controls(0)
        End If


        Dim l As New utilizzoMacchina(idRapportino, pagina, DataInserimento)
        l.Width = 340
        l.Height = 170
        AddHandler l.ControlloEliminato, AddressOf ControlloEliminato
        tlp.Controls.Add(l)
        numMacchine += 1


        ' Switches to the page that received the new entry.
        tabMacchine.SelectedIndex = pagina
    End Sub

    Public Sub AggiungiPompaCIFA(ByVal ore As Double)
        Dim tlp As TableLayoutPanel
        Dim pagina As Integer
        'verifichiamo se per il numero di macchine presenti è possibile aggiungere una tab, nel caso, la aggiungiamo
        pagina = Int(numMacchine / macchinePerPagina)
        If tabMacchine.TabPages.Count < pagina + 1 Then
            AggiungiTab(pagina + 1)
            tlp = tabMacchine.TabPages(pagina).Controls(0)
        Else
            tlp = tabMacchine.TabPages(pagina).Controls(0)
        End If

        Dim um As New utilizzoMacchina(idRapportino, pagina, DataInserimento, "Pompa CIFA", ore)
        um.Width = 270
        um.Height = 150
        AddHandler um.ControlloEliminato, AddressOf ControlloEliminato
        tlp.Controls.Add(um)
        numMacchine += 1
        tabMacchine.SelectedIndex = pagina


    End Sub

    ''' <summary>
    ''' scheda must be the page the entry currently sits on; on any other page, Remove finds nothing
    ''' and the entry stays visible.
    ''' </summary>
    Private Sub ControlloEliminato(sender As utilizzoMacchina, ByVal scheda As Integer)
        Dim tbtb As TableLayoutPanel
        tbtb = tabMacchine.TabPages(scheda).Controls(0)
        tbtb.Controls.Remove(sender)
        sender.Dispose()

        ' The count is decremented before reorganising so the next addition computes the right
        ' page.
        numMacchine -= 1
        RicompattaControlli()
    End Sub

    Private Sub cmdAvanti_Click(sender As Object, e As EventArgs) Handles cmdAvanti.Click
        Dim p As TabPage
        Dim ti As TableLayoutPanel
        Dim um As utilizzoMacchina

        For Each p In tabMacchine.TabPages
            ti = p.Controls(0)
            For Each um In ti.Controls
                ' Entries are saved in page order; the first -1 or -2 stops the loop, and entries
                ' saved before it remain saved.
                Select Case um.SalvaDati
                    Case -1
                        MsgBox("Errore nell'inserimento dei dati relativi all'utilizzo delle macchine!", vbCritical, "Errore inserimento")
                        Exit Sub
                    Case -2
                        MsgBox("Dati incompleti, compilare tutti i campi e riprovare.", vbInformation, "Dati mancanti")
                        Exit Sub
                End Select
            Next
        Next

        'modalità inserimento
        If Not modModifica Then
            ' In insertion mode this form is only hidden, so the next step can still return to it.
            With datiEsplosivo
                .MdiParent = frmMain
                .Show()
                .WindowState = FormWindowState.Maximized
            End With
            Me.Hide()
        Else
            ' modalità modifica
            DettagliRapportino.RefreshMacchine()
            With DettagliRapportino
                .MdiParent = frmMain
                .Show()
                .WindowState = FormWindowState.Maximized
            End With
            Me.Close()
        End If

    End Sub

    Private Sub cmdIndietro_Click(sender As Object, e As EventArgs) Handles cmdIndietro.Click
        With frmDatiPale
            .Show()
            .WindowState = FormWindowState.Maximized
        End With

        Me.Hide()
    End Sub

    Private Sub datiMacchine_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        WindowState = FormWindowState.Maximized


        ' modifica colori: demo version
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.DarkGreen
        End If
    End Sub
End Class
