' Manages a paged set of utilizzoPala controls, three per tab page, each holding one entry of the
' current report. CaricaDati fills the pages from an existing report and puts the form in edit
' mode, while cmdAggiungi appends empty controls for new entries. When a control asks to be
' deleted it raises ControlloEliminato, which lowers the count and pulls controls back from later
' pages. cmdAvanti asks every control to save, sums their production, may create the day's
' Trasportato record, and then opens the next form according to the mode.
Imports PMControls
Imports MireRen
Public Class frmDatiPale

    ''' <summary>
    ''' Position counter for the next control; its page index is Int(numPale / palePerPagina), so
    ''' every add or delete must keep it in step.
    ''' </summary>
    Private numPale As Integer
    Private Const palePerPagina As Integer = 3
    Dim datiTrasportato As New Trasportato
    Dim datiProduzione As New Produzione
    ''' <summary>
    ''' Set only by CaricaDati; cmdAvanti uses it to choose between returning to DettagliRapportino
    ''' and moving on to datiMacchine.
    ''' </summary>
    Dim modModifica As Boolean
    Public Sub CaricaDati(ByVal rapportino As LinqDataAccess.Produzione.Model.rapportino)
        idRapportino = rapportino.id
        numPale = 1

        ' Empties every page's panel before reloading; RicompattaControlli then disposes the first
        ' empty page after page 0 and stops there.
        If tabPale.TabPages.Count > 0 Then
            For i As Integer = 0 To tabPale.TabPages.Count - 1
                tabPale.TabPages(i).Controls(0).Controls.Clear()
            Next
            RicompattaControlli()
        End If

        For Each vEstrazione In rapportino.estrazione
            With vEstrazione
                Dim obj As utilizzoPala
                ' Worked values: numPale 1 or 2 gives page index 0, and 3 gives Int(3 / 3) = 1,
                ' the second tab.
                Dim tabInd As Integer = Int(numPale / palePerPagina)
                Dim tab As TableLayoutPanel

                ' AggiungiTab takes a 1-based page number for the caption, hence tabInd + 1;
                ' afterwards the new page sits at index tabInd.
                If tabPale.TabPages.Count < tabInd + 1 Then
                    AggiungiTab(tabInd + 1)
                    tab = tabPale.TabPages(tabInd).Controls.Item(0)
                Else
                    tab = tabPale.TabPages(tabInd).Controls.Item(0)
                End If

                obj = New utilizzoPala(vEstrazione.id, vEstrazione.rapportino, tabInd, vEstrazione.rapportino1.coefficiente, vEstrazione.macchine.descrizione, vEstrazione.bianco, vEstrazione.grigio, vEstrazione.doc, vEstrazione.sterile, vEstrazione.sterile_talcoso, vEstrazione.ore, vEstrazione.tonnellateBenna)
                AddHandler obj.ControlloEliminato, AddressOf ControlloEliminato
                obj.Width = 280
                obj.Height = 330
                ' Only controls loaded from an existing report get sterile talcoso disabled; those
                ' added with cmdAggiungi keep it enabled.
                obj.DisabilitaSterileTalcoso()
                tab.Controls.Add(obj)
                numPale += 1
            End With
        Next
        modModifica = True
        ' Hidden in edit mode, so worker hours can only be opened during new entry.
        cmdOreOperai.Visible = False
    End Sub
    Private Sub AggiungiTab(ByVal numeroPagina As Integer)
        ' Every other method reads Controls(0) of a page as its panel, so this panel must stay the
        ' page's only direct child.
        Dim tab As New TabPage("Pagina n° " & numeroPagina)
        Dim tableP As New TableLayoutPanel
        tableP.Dock = DockStyle.Fill
        tableP.ColumnCount = 3
        tableP.RowCount = 1

        tab.Controls.Add(tableP)
        tabPale.TabPages.Add(tab)
    End Sub


    Private Sub frmDatiPale_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate) & " - " & descrizioneCantiere & " - " & descrizioneLavoro

        ' Guarantees page 0 exists before the first add, because cmdAggiungi only creates a page
        ' when the index runs past the count.
        If tabPale.TabPages.Count = 0 Then AggiungiTab(1)
    End Sub

    Private Sub cmdAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiungi.Click
        Dim tabInd As Integer = Int(numPale / palePerPagina)
        Dim tab As TableLayoutPanel

        If tabPale.TabPages.Count < tabInd + 1 Then
            AggiungiTab(tabInd + 1)
            tab = tabPale.TabPages(tabInd).Controls.Item(0)
        Else
            tab = tabPale.TabPages(tabInd).Controls.Item(0)
        End If

        ' A blank control built from the shared report id, coefficient and insertion date, told
        ' which page it lives on.
        Dim obj As New utilizzoPala(idRapportino, tabInd, coefficienteBG, DataInserimento)
        obj.Width = 280
        obj.Height = 330
        AddHandler obj.ControlloEliminato, AddressOf ControlloEliminato
        tab.Controls.Add(obj)
        numPale += 1
        tabPale.SelectedIndex = tabInd
    End Sub
    Private Sub RicompattaControlli()
        Dim i As Integer
        Dim tab, tabSucc As TableLayoutPanel
        Dim obj As utilizzoPala
        For i = 0 To tabPale.TabPages.Count - 1
            tab = tabPale.TabPages(i).Controls.Item(0)
            If tab.Controls.Count < 3 And i + 1 < tabPale.TabPages.Count Then
                tabSucc = tabPale.TabPages(i + 1).Controls.Item(0)
                If tabSucc.Controls.Count > 0 Then
                    obj = tabSucc.Controls.Item(0)
                    tabSucc.Controls.Remove(obj)
                    ' The moved control learns its new page index, which it reports back as scheda
                    ' on deletion so ControlloEliminato removes it from the right panel.
                    obj.AggiornaScheda(i)
                    tab.Controls.Add(obj)
                End If
                ' The page collection has just shrunk, so the loop ends rather than indexing past
                ' it.
                If tabSucc.Controls.Count = 0 Then
                    tabSucc.Dispose()
                    tabPale.TabPages(i + 1).Dispose()
                    Exit For
                End If
            End If
        Next
    End Sub
    Private Sub ControlloEliminato(ByRef sender As utilizzoPala, ByVal scheda As Integer)
        'elimina oggetto dalla griglia e poi aggiorna le schede successive
        Dim tab As TableLayoutPanel
        tab = tabPale.TabPages(scheda).Controls.Item(0)
        tab.Controls.Remove(sender)
        sender.Dispose()
        ' Keeps the counter in step with the removal so the next add lands on the right page.
        numPale -= 1
        RicompattaControlli()
    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        Dim tab As TableLayoutPanel
        ' Shared total, reset so a second press does not add to the previous sum.
        totProduzione = 0
        For Each elem As TabPage In tabPale.TabPages
            tab = elem.Controls.Item(0)
            For Each obj As utilizzoPala In tab.Controls
                ' -2 means missing fields and -1 a save failure; the loop stops at the first such
                ' control, after earlier controls have already saved.
                Select Case obj.SalvaDati
                    Case -2
                        MsgBox("Dati incompleti, compilare tutti i campi e riprovare.", MsgBoxStyle.Information, "Dati mancanti")
                        Exit Sub
                    Case -1
                        MsgBox("Errore nell'inserimento dei dati relativi al lavoro degli operai!", MsgBoxStyle.Critical, "Errore inserimento")
                        Exit Sub
                End Select
                'aggiunta totale prodotto
                totProduzione += obj.RestituisciProduzione
            Next
        Next

        Try
            'si inserisce il dato nella tabella trasportato
            If totProduzione > 0 Then
                Dim totProd As Produzione.totaliProduzione = datiProduzione.TotaleProduzione(DataInserimento, DataInserimento, 0, -1)
                Dim recTrasportato As New Trasportato.RecordTrasportato

                Dim numRecord As Integer = datiTrasportato.LeggiDati(DataInserimento, DataInserimento).Count

                ' A record is created only when none exists for the day, with production totals
                ' from datiProduzione and transport and stock set to zero.
                If numRecord = 0 Then
                    With recTrasportato
                        .id = datiTrasportato.getMaxId
                        .giorno = DataInserimento
                        .fisso = False
                        .prodNord = totProd.totNord
                        .prodSud = totProd.totSud
                        .traspNord = 0
                        .traspSud = 0
                        .stockNord = 0
                        .stockSud = 0
                    End With

                    datiTrasportato.InserisciRecord(recTrasportato)
                End If
            End If
        Catch ex As Exception
            ' Failures here are only logged; navigation below still happens.
            Dim u As New utils
            u.LogErrore("frmDatiPale", "Errore aggiunta trasportato da prog capiturno. " & ex.Message)
        End Try

        ' Edit mode refreshes the report details and closes this form; new entry hides it so its
        ' data stays available.
        If modModifica Then
            DettagliRapportino.RefreshPale()
            DettagliRapportino.MdiParent = frmMain
            DettagliRapportino.Show()
            DettagliRapportino.WindowState = FormWindowState.Maximized
            Me.Close()
        Else
            datiMacchine.MdiParent = frmMain
            datiMacchine.Show()
            datiMacchine.WindowState = FormWindowState.Maximized
            Me.Hide()
        End If


    End Sub

    Private Sub cmdOreOperai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOreOperai.Click
        frmOreOperai.Show()
        frmOreOperai.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub frmDatiPale_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Maximized

        ' The DemoVersion setting marks demo copies with a dark green background.
        If My.Settings("DemoVersion") Then Me.BackColor = Color.DarkGreen

    End Sub
End Class
