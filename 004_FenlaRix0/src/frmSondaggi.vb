' Records new sondaggi entries against a cantiere picked through its livello. On load, the active
' levels fill cmbLivello. Choosing a level refills cmbCantiere with that level's active sites.
' Insert validates the fields, builds the record and saves it through the form-wide context.
' elencoLivelli and elencoCantieri are kept in the same order as their combo items, so a
' SelectedIndex picks the matching entity.
Imports EVNODOR.Controls.DAL
Imports EVNODOR.Controls.DAL.Model

Public Class frmSondaggi

    'istanzio DB
    Dim db As Model.PMDataModel = ControlsDALGlobals.Instance.GetNewProductionDataContext()
    ''' <summary>
    ''' Index-aligned with cmbLivello items.
    ''' </summary>
    Dim elencoLivelli As List(Of Model.livelli)
    ''' <summary>
    ''' Index-aligned with cmbCantiere items and replaced on every level change.
    ''' </summary>
    Dim elencoCantieri As List(Of Model.cantiere)


    Private Sub cmdAnnulla_Click(sender As System.Object, e As System.EventArgs)
        frmMenuProduzione.Show()
        Me.Close()
    End Sub

    Private Sub frmSondaggi_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - Inserimento indennità - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)

        CaricaLivelli()

    End Sub


    Private Sub CaricaLivelli()
        Try
            ' Only active levels, sorted by descrizione; the items are added in this same order,
            ' which CaricaCantieri relies on when indexing by SelectedIndex.
            elencoLivelli = (From x In db.livelli Where x.attivo = True Order By x.descrizione).ToList

            For Each livello In elencoLivelli
                cmbLivello.Items.Add(livello.descrizione)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore caricamento livelli")
        End Try

    End Sub

    Private Sub CaricaCantieri()
        Try
            ' Cleared first so sites from the previously chosen level don't stay listed.
            cmbCantiere.Items.Clear()

            Dim livello As Model.livelli
            livello = elencoLivelli.Item(cmbLivello.SelectedIndex)
            ' Keeps only active sites, sorted by nome, so position i here is combo item i.
            elencoCantieri = livello.cantiere.Where(Function(x) x.attivo = True).OrderBy(Function(s) s.nome).ToList
            For Each cantiere In elencoCantieri
                cmbCantiere.Items.Add(cantiere.nome)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore caricamento cantieri")
        End Try

    End Sub

    Private Sub cmbLivello_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbLivello.SelectedIndexChanged
        CaricaCantieri()
    End Sub

    ''' <summary>
    ''' Checks fields in screen order and stops at the first missing one, moving focus to it; zero
    ''' metri or turni count as missing, and the dates are not checked.
    ''' </summary>
    Private Function VerificaDati() As Boolean
        If cmbLivello.SelectedIndex = -1 Then
            MsgBox("Selezionare il livello!", MsgBoxStyle.Exclamation, "Dati incompleti")
            cmbLivello.Focus()
            Return False
        End If

        If cmbCantiere.SelectedIndex = -1 Then
            MsgBox("Selezionare il cantiere!", MsgBoxStyle.Exclamation, "Dati incompleti")
            cmbCantiere.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(txtNome.Text) Then
            MsgBox("Inserire nome / descrizione!", MsgBoxStyle.Exclamation, "Dati incompleti")
            txtNome.Focus()
            Return False
        End If

        If nudMetri.Value = 0 Then
            MsgBox("Inserire i metri!", MsgBoxStyle.Exclamation, "Dati incompleti")
            nudMetri.Focus()
            Return False
        End If

        If nudTurni.Value = 0 Then
            MsgBox("Inserire il numero di turni che hanno lavorato al sondaggio!", MsgBoxStyle.Exclamation, "Dati incompleti")
            nudTurni.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub cmdInserisci_Click(sender As Object, e As EventArgs) Handles cmdInserisci.Click
        Dim nuovoSondaggio As Model.sondaggi = Nothing
        Try
            If VerificaDati() = False Then Exit Sub

            nuovoSondaggio = New Model.sondaggi
            ' Linking to a context-attached cantiere can already pull the new object into the
            ' context, which is why the catch block checks EntityState rather than whether
            ' AddObject ran.
            nuovoSondaggio.cantiere1 = elencoCantieri.Item(cmbCantiere.SelectedIndex)
            nuovoSondaggio.nome = txtNome.Text
            ' Only the date part is stored.
            nuovoSondaggio.inizio_foro = dtpInizioForo.Value.Date
            nuovoSondaggio.fine_foro = dtpFineForo.Value.Date
            nuovoSondaggio.metri = nudMetri.Value
            nuovoSondaggio.turni = nudTurni.Value

            db.sondaggi.AddObject(nuovoSondaggio)
            db.SaveChanges()

            MessageBox.Show("Inserimento avvenuto correttamente", "Conferma", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Level and site stay selected so several entries for the same site can follow.
            txtNome.Text = String.Empty
            nudMetri.Value = 0
            nudTurni.Value = 0
            dtpInizioForo.Value = Date.Now.Date
            dtpFineForo.Value = Date.Now.Date

        Catch ex As Exception
            ' Detaching stops a failed record from being sent again by the next SaveChanges on the
            ' shared context.
            If nuovoSondaggio IsNot Nothing AndAlso nuovoSondaggio.EntityState <> EntityState.Detached Then
                db.Detach(nuovoSondaggio)
            End If
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore inserimento sondaggi")
        End Try
    End Sub

    Private Sub cmdRiepilogo_Click(sender As Object, e As EventArgs) Handles cmdRiepilogo.Click
        ' Opens the summary as a maximised child of frmMain, then closes this form.
        frmRiepilogoSondaggi.MdiParent = frmMain
        frmRiepilogoSondaggi.Show()
        frmRiepilogoSondaggi.WindowState = FormWindowState.Maximized
        Me.Close()
    End Sub

    Private Sub cmdAnnulla_Click_1(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        frmMenuProduzione.Show()
        Me.Close()
    End Sub
End Class
