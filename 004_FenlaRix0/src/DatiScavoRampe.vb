' Edits the ramp excavation metres of the current report as one step of a chain of forms. On load,
' the report is fetched by the global idRapportino and its value is shown. Avanti writes the value
' back and opens the partial summary, while Indietro returns to the material form without saving.
Imports MireRen
Imports LinqDataAccess.Produzione.Repository
Imports LinqDataAccess.Produzione.Model

Public Class DatiScavoRampe
    Private repository As New RapportiniRepository
    ''' <summary>
    ''' The same context loads and saves the report, so SaveChanges persists the change made to the
    ''' tracked entity.
    ''' </summary>
    Private dataModel As ProduzioneDataModel = LinqDataAccess.LinqDALGlobals.Instance.GetNewProduzioneDataContext()
    Private rapportino As rapportino

    Private Sub DatiScavoRampe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate) & " - " & descrizioneCantiere & " - " & descrizioneLavoro

        CaricaDati()
    End Sub

    ''' <summary>
    ''' Closes without saving, so an edited value is lost when going back.
    ''' </summary>
    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        datiMateriale.Show()
        datiMateriale.WindowState = FormWindowState.Maximized
        Me.Close()
    End Sub

    Private Sub CaricaDati()

        rapportino = repository.GetRapportinoById(dataModel, idRapportino)

        If (Not rapportino Is Nothing) Then

            'carica i dati
            If rapportino.metri_scavo.HasValue Then
                'se ho già dei dati per questo rapportino
                nudMetri.Value = rapportino.metri_scavo.Value
            Else
                'se non ci sono dati
                nudMetri.Value = 0
            End If

        Else

            MessageBox.Show("Errore caricamento dati rapportino corrente", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub SalvaDati()

        Try

            ' An unset metri_scavo is shown as 0 on load, so saving stores 0 rather than leaving
            ' it empty.
            rapportino.metri_scavo = nudMetri.Value
            dataModel.SaveChanges()

        Catch ex As Exception

            MessageBox.Show("Errore salvataggio dati scavo rampe", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        SalvaDati()
        RiepilogoParziale.MdiParent = frmMain
        RiepilogoParziale.Show()
        RiepilogoParziale.WindowState = FormWindowState.Maximized
        ' Hidden rather than closed, unlike the back button.
        Me.Hide()
    End Sub
End Class
