Imports MireRen

Public Class frmAnomaliePresenze

    Private datiOperai As New Operai
    ''' <summary>
    ''' This context belongs to the form: it is opened when the form is built and kept for the
    ''' form's life, and the anomaly added in cmdInserisci_Click is tracked here.
    ''' </summary>
    Private db As EVNODOR.Controls.DAL.Model.PMDataModel = EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.GetNewProductionDataContext

    ''' <summary>
    ''' Combo indices match positions in this list, so both are filled in the same order.
    ''' </summary>
    Private elencoOperai As List(Of Operai.operaio)

    Private Sub frmAnomaliePresenze_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblDatiUtente.Text = NominativoCapoturno & " - Assenze e anomalie presenze - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)

        Try
            cmbOperaio.Items.Clear()
            ' If this read fails the combo stays empty, and VerificaDati then blocks any insertion
            ' because no worker can be selected.
            elencoOperai = datiOperai.GetOperaiAttiviIndennitaOrdinati
            For Each dati As Operai.operaio In elencoOperai
                cmbOperaio.Items.Add(dati.cognome & " " & dati.nome)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try
    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        ' Goes back to the production menu through its default instance before closing this form.
        Call frmMenuProduzione.Show()
        Me.Close()
    End Sub

    Private Function VerificaDati() As Boolean
        ' The worker is checked before the kind of change, so only the first missing choice is
        ' reported.
        If cmbOperaio.SelectedIndex < 0 Then
            MsgBox("Selezionare l'operaio a cui si riferisce la variazione!", MsgBoxStyle.Exclamation, "Dati incompleti")
            Return False
        ElseIf cmbTipoVariazione.SelectedIndex < 0 Then
            MsgBox("Selezionare il tipo di variazione!", MsgBoxStyle.Exclamation, "Dati incompleti")
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub cmdInserisci_Click(sender As Object, e As EventArgs) Handles cmdInserisci.Click
        ' Starts as Nothing so the Catch can tell whether an entity was built before the failure.
        Dim anomalia As EVNODOR.Controls.DAL.Model.anomalie_presenze_operai = Nothing
        Try
            If VerificaDati() Then
                ' The anomaly is stored for the entry date, with the shift leader who communicates it.
                anomalia = New EVNODOR.Controls.DAL.Model.anomalie_presenze_operai
                anomalia.Matricola = elencoOperai.Item(cmbOperaio.SelectedIndex).matricola
                anomalia.Data = DataInserimento.Date
                ' The kind of change is stored as the combo's text, not its index.
                anomalia.TipoVariazione = cmbTipoVariazione.Text
                anomalia.Note = txtNote.Text
                anomalia.MatricolaCapoturno = matCapoturno
                db.anomalie_presenze_operai.AddObject(anomalia)
                ' AddObject only marks the entity as Added; SaveChanges writes it.
                db.SaveChanges()

                ApriRiepilogo()
            End If
        Catch ex As Exception
            ' If SaveChanges fails, the entity is still tracked as Added and would be sent again
            ' by the next SaveChanges of this long-lived context; detaching it prevents that. A
            ' failure before AddObject leaves it Detached, so nothing is done.
            If anomalia IsNot Nothing AndAlso anomalia.EntityState <> EntityState.Detached Then
                db.Detach(anomalia)
            End If
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try
    End Sub

    Private Sub cmdRiepilogo_Click(sender As Object, e As EventArgs) Handles cmdRiepilogo.Click
        ApriRiepilogo()
    End Sub

    Private Sub ApriRiepilogo()
        ' The summary opens as a maximised MDI child of frmMain and this form closes. This happens
        ' both after a successful insert and from the summary button.
        frmRiepilogoAnomaliePresenze.MdiParent = frmMain
        frmRiepilogoAnomaliePresenze.Show()
        frmRiepilogoAnomaliePresenze.WindowState = FormWindowState.Maximized
        Me.Close()
    End Sub

End Class
