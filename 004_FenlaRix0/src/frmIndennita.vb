' A form where the shift supervisor gives one or more indennità to a single worker for the current
' entry date. On load, it fills a combo box with workers and a checked list with indennità, and
' keeps the source records in lists in the same order as the controls. On insert, it checks the
' input and saves one assignment for each checked item. It then opens the summary form as a
' maximized MDI child and closes itself.
Imports MireRen

Public Class frmIndennita

    Private datiOperai As New Operai
    Private datiIndennita As New indennita

    ''' <summary>
    ''' Kept in the same order as the cmbOperaio items, so the combo's SelectedIndex picks the
    ''' matching record directly.
    ''' </summary>
    Private elencoOperai As List(Of Operai.operaio)
    ''' <summary>
    ''' Kept in the same order as the lstIndennita items, so each index in CheckedIndices points to
    ''' the matching record.
    ''' </summary>
    Private elencoIndennita As List(Of indennita.recordIndennita)

    Private Sub CaricaOperai()
        Try
            cmbOperaio.Items.Clear()
            elencoOperai = datiOperai.GetOperaiAttiviIndennitaOrdinati
            For Each dati As Operai.operaio In elencoOperai
                cmbOperaio.Items.Add(dati.cognome & " " & dati.nome)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try
    End Sub

    Private Sub CaricaIndennita()
        Try
            lstIndennita.Items.Clear()
            elencoIndennita = datiIndennita.GetIndennita
            For Each ind As indennita.recordIndennita In elencoIndennita
                lstIndennita.Items.Add(ind.descrizione)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try
    End Sub

    Private Sub frmIndennita_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' NominativoCapoturno and DataInserimento are read from outside the form; the date shows
        ' in short format.
        lblDatiUtente.Text = NominativoCapoturno & " - Inserimento indennità - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)

        CaricaOperai()
        CaricaIndennita()
    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        ' Reopens the production menu before this form closes.
        Call frmMenuProduzione.Show()
        Me.Close()
    End Sub

    Private Function VerificaDati() As Boolean
        ' The checked list is tested before the worker, so if both are missing only the first
        ' message appears.
        If lstIndennita.CheckedItems.Count < 1 Then
            MsgBox("Selezionare almeno un'indennità da assegnare!", MsgBoxStyle.Exclamation, "Dati incompleti")
            Return False
        Else
            If cmbOperaio.SelectedIndex < 0 Then
                MsgBox("Selezionare l'operaio a cui assegnare l'indennità!", MsgBoxStyle.Exclamation, "Dati incompleti")
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Private Sub cmdInserisci_Click(sender As Object, e As EventArgs) Handles cmdInserisci.Click
        Dim indennitaAssegnata As indennita.recordIndennitaAssegnata

        Try
            If VerificaDati() Then
                ' If items 0 and 2 are checked, two records are saved with elencoIndennita(0).id
                ' and elencoIndennita(2).id, sharing worker, supervisor, date and note.
                For Each ind As Integer In lstIndennita.CheckedIndices
                    indennitaAssegnata = Nothing
                    indennitaAssegnata.idIndennita = elencoIndennita.Item(ind).id
                    indennitaAssegnata.matricolaOperaio = elencoOperai.Item(cmbOperaio.SelectedIndex).matricola
                    indennitaAssegnata.matricolaCapoturno = matCapoturno
                    ' Each saved assignment counts as a single unit.
                    indennitaAssegnata.numeroIndennita = 1
                    indennitaAssegnata.dataInserimento = DataInserimento
                    indennitaAssegnata.noteIndennita = txtNote.Text

                    ' inserisco indennità
                    datiIndennita.AssegnaIndennita(indennitaAssegnata)

                Next

                frmRiepilogoIndennita.MdiParent = frmMain
                frmRiepilogoIndennita.Show()
                frmRiepilogoIndennita.WindowState = FormWindowState.Maximized
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try

    End Sub

    Private Sub cmdRiepilogo_Click(sender As Object, e As EventArgs) Handles cmdRiepilogo.Click
        frmRiepilogoIndennita.MdiParent = frmMain
        frmRiepilogoIndennita.Show()
        frmRiepilogoIndennita.WindowState = FormWindowState.Maximized
        Me.Close()
    End Sub

End Class
