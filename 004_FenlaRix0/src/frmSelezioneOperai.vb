' Builds a paged three-column grid of worker selection controls, one for each active, visible
' worker read from the operaio table, and turns the user's choices into the shared shift roster.
' On load the form creates the first tab, then CaricaOperai fills the pages in query order, adding
' a tab every 15 workers and registering each worker in ElencoCompletoOperai. Continua writes each
' control's shift choice back, copies the selected workers into ElencoOperaiTurno and hands
' control to frmPresenze. RicompattaControlli closes gaps by pulling controls forward from the
' following page and disposing a page left empty.
Imports PMControls

Public Class frmSelezioneOperai
    Private log As New Logger

#Region "Form Elements"
    Private numOperai As Integer
    ''' <summary>
    ''' 15 fills the 3 columns by 5 rows that AggiungiTab sets up.
    ''' </summary>
    Const operaiPerPagina As Integer = 15

    ''' <summary>
    ''' Each page holds a single TableLayoutPanel as its first control, and every other method
    ''' reaches it through Controls.Item(0).
    ''' </summary>
    Private Sub AggiungiTab(ByVal numeroPagina As Integer)
        Dim newPage As New TabPage("Pagina n° " & numeroPagina)
        Dim layoutPagina As New TableLayoutPanel
        Dim columnsStyle As New ColumnStyle
        layoutPagina.Dock = DockStyle.Fill
        layoutPagina.ColumnCount = 3
        layoutPagina.RowCount = 5
        columnsStyle.SizeType = SizeType.Percent
        ' Int(100 / 3) gives 33, so each of the three columns takes 33 percent.
        columnsStyle.Width = Int(100 / layoutPagina.ColumnCount)
        For indiceColonna As Integer = 1 To layoutPagina.ColumnCount
            layoutPagina.ColumnStyles.Add(New ColumnStyle(columnsStyle.SizeType, columnsStyle.Width))
        Next
        newPage.Controls.Add(layoutPagina)
        ElencoOperai.TabPages.Add(newPage)
    End Sub

    ''' <summary>
    ''' Moves at most one control into each short, non-final page per call, so a page below 15
    ''' controls takes the first control of the page after it.
    ''' </summary>
    Private Sub RicompattaControlli()
        Dim i As Integer
        'cicla su tutti i tabs creati per verificarne lo stato
        For i = 0 To ElencoOperai.TabPages.Count - 1
            Dim tabCorrente, tabSuccessivo As TableLayoutPanel
            'Prende il reference al tab corrente
            tabCorrente = ElencoOperai.TabPages.Item(i).Controls.Item(0)
            'SE il tab corrente presenta meno controlli rispetto al max previsto
            'e se il tab corrente non è l'ultimo
            If tabCorrente.Controls.Count < operaiPerPagina And i + 1 < ElencoOperai.TabPages.Count Then
                Dim ctrlCorrente As selezioneOperaio
                'prende il reference al tab successivo a quello corrente
                tabSuccessivo = ElencoOperai.TabPages.Item(i + 1).Controls.Item(0)
                'SE il tab successivo ha almeno un controllo al suo interno
                If tabSuccessivo.Controls.Count > 0 Then
                    'ottiene il reference al controllo posto sulla prima posizione
                    ctrlCorrente = tabSuccessivo.Controls.Item(0)
                    'ed infine lo sposta dal tab successivo al tab corrente
                    tabSuccessivo.Controls.Remove(ctrlCorrente)
                    ' The control is told its new zero-based page index, the same numbering
                    ' CaricaOperai uses.
                    ctrlCorrente.AggiornaScheda(i)
                    tabCorrente.Controls.Add(ctrlCorrente)
                End If
                'SE il tab successivo è adesso vuoto allora DEVE essere distrutto
                If tabSuccessivo.Controls.Count = 0 Then
                    tabSuccessivo.Dispose()
                    ElencoOperai.TabPages.Item(i + 1).Dispose()
                    ' The loop stops once a page is disposed because the page count has just
                    ' changed, so later pages are not compacted in this call.
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub CaricaOperai()
        Dim tabCorrente As TableLayoutPanel
        Dim SQL As String
        Dim cDb As New Database
        ' Matricola '-1' is excluded, and the surname-then-name order decides which page each
        ' worker lands on.
        SQL = "select matricola, cognome, nome, turno from operaio where attivo = 1 and matricola <> '-1' and visibile_capiturno = 1 order by cognome, nome"
        cDb.ApriConnessione()
        Try
            Dim datareader As SqlClient.SqlDataReader
            datareader = cDb.LeggiDati(SQL)
            ' numOperai counts the workers loaded so far and decides each worker's page.
            numOperai = 0
            While datareader.Read
                Dim objOperaio As New operaio(datareader.Item("matricola"), datareader.Item("cognome"), datareader.Item("nome"))
                ' Hashtable.Add throws on a duplicate matricola, which jumps to the Catch and
                ' stops loading the remaining rows.
                ElencoCompletoOperai.Add(datareader.Item("matricola"), objOperaio)
                Dim objOperaioControl As selezioneOperaio
                'Dichiara altre variabili locali
                Dim numeroPagina As Integer
                ' Example: the 16th worker has numOperai = 15, so Int(15 / 15) = 1 puts it on the
                ' second page, while workers 0 to 14 stay on page 0.
                numeroPagina = Int(numOperai / operaiPerPagina)
                ' The boolean argument is True when the worker's stored shift equals the current
                ' shift.
                objOperaioControl = New selezioneOperaio(datareader.Item("cognome"), datareader.Item("nome"), datareader.Item("matricola"), datareader.Item("turno") = idTurnoCorrente, _
                                                         DataInserimento, numeroPagina)
                'crea nuova pagina (TAB) per l'inserimento dei dati
                If ElencoOperai.TabPages.Count < numeroPagina + 1 Then
                    AggiungiTab(numeroPagina + 1)
                    tabCorrente = ElencoOperai.TabPages.Item(numeroPagina).Controls.Item(0)
                Else
                    tabCorrente = ElencoOperai.TabPages.Item(numeroPagina).Controls.Item(0)
                End If
                ' Each control is sized to one column, the panel width divided by 3.
                objOperaioControl.Width = Int(tabCorrente.Width / tabCorrente.ColumnCount)
                tabCorrente.Controls.Add(objOperaioControl)
                numOperai += 1
            End While
            datareader.Close()
        Catch ex As Exception
            ' Errors are only logged, and workers added before the failure stay on screen.
            log.LogErrore("frmSelezioneOperai", "CaricaOperai", ex.Message)
        End Try
        cDb.ChiudiConnessione()
    End Sub
#End Region

    Private Sub frmSelezioneOperai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)
        lblIstruzioni.Text = "SELEZIONE OPERAI DEL TURNO:" & vbCrLf
        lblIstruzioni.Text &= "Selezionare gli operai che appartengono al proprio turno. "
        lblIstruzioni.Text &= "NON devono essere selezionati operai che hanno anche solo temporaneamente "
        lblIstruzioni.Text &= "cambiato turno, altrimenti non potranno poi essere selezionati dal capoturno "
        lblIstruzioni.Text &= "del turno a cui sono passati."
        lblIstruzioni.Text &= "Bisogna selezionare TUTTI gli operai del proprio turno, compresi quelli "
        lblIstruzioni.Text &= "in malattia, ferie, ecc... Questa distinzione verrà effettuata successivamente."
        ' Page 0 must exist before loading, because CaricaOperai only adds a tab when the count is
        ' below numeroPagina + 1.
        AggiungiTab(1)
        CaricaOperai()
    End Sub

    ''' <summary>
    ''' Public entry point that asks every control on every page to re-evaluate its lock state.
    ''' </summary>
    Public Sub RicontrollaBlocchi()
        Dim tabPageCorrente As TabPage
        For Each tabPageCorrente In ElencoOperai.TabPages
            Dim ctrlCorrente As selezioneOperaio
            Dim tabCorrente As TableLayoutPanel
            tabCorrente = tabPageCorrente.Controls.Item(0)
            For Each ctrlCorrente In tabCorrente.Controls
                'Blocca o sblocca il relativo combobox
                ctrlCorrente.VerificaBlocco()
            Next
        Next
    End Sub

    Private Sub cmdContinua_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinua.Click
        Dim ctrlCorrente As selezioneOperaio
        Dim tabCorrente As TableLayoutPanel
        Dim tabPageCorrente As TabPage
        Dim objOperaio As operaio
        'Svuota l'HashTable
        ElencoOperaiTurno.Clear()
        For Each tabPageCorrente In ElencoOperai.TabPages
            tabCorrente = tabPageCorrente.Controls.Item(0)
            For Each ctrlCorrente In tabCorrente.Controls
                ' Selected workers are assigned the current shift id, and unselected ones are
                ' assigned 0.
                If ctrlCorrente.AppartenenteAlTurno Then
                    'Aggiorna il turno dell'operaio
                    ctrlCorrente.AggiornaTurno(idTurnoCorrente)
                    Try
                        ' The worker object comes from the full list loaded in CaricaOperai, and
                        ' any failure to copy it is logged and that worker skipped.
                        objOperaio = ElencoCompletoOperai.Item(ctrlCorrente.RestituisciMatricola)
                        'Aggiunge l'operaio all'Elenco operai da gestire
                        ElencoOperaiTurno.Add(ctrlCorrente.RestituisciMatricola, objOperaio)
                    Catch ex As Exception
                        log.LogErrore("frmSelezioneOperai", "cmdContinuaClick", "Errore nell'aggiornamento dell'HashTable")
                    End Try
                Else
                    'Aggiorna il turno dell'operaio
                    ctrlCorrente.AggiornaTurno(0)
                End If
            Next
        Next
        frmPresenze.MdiParent = frmMain
        ' If frmPresenze already has modified workers, it refreshes the displayed ones instead of
        ' reloading them all.
        If frmPresenze.operaiModificati Then
            frmPresenze.AggiornaOperaiVisualizzati()
        Else
            frmPresenze.CaricaOperai()
        End If
        frmPresenze.Show()
        frmPresenze.WindowState = FormWindowState.Maximized
        ' The form is hidden rather than closed, so its pages and selections remain in place.
        Me.Hide()
    End Sub

    Private Sub frmSelezioneOperai_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        ' The DemoVersion setting marks the form with a dark green background.
        If My.Settings("DemoVersion") Then
            Me.BackColor = System.Drawing.Color.DarkGreen
        End If
    End Sub
End Class
