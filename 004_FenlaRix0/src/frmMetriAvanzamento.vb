Public Class frmMetriAvanzamento
    Dim recordCorrente As LinqDataAccess.Model.metri_esplorazione
    Dim repository As New LinqDataAccess.Repository.MetriEsplorazioneRepository

    Private Sub frmMetriAvanzamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)
        ' visiualizzo il nome del turno in corso
        lblTurno.Text = nomeTurno
        'carico i dati del giorno
        If repository.ContainsRecordByDataETurno(DataInserimentoShort, idTurnoCorrente) Then
            recordCorrente = repository.GetMetriByDataETurno(DataInserimentoShort, idTurnoCorrente)
            ' The stored figure must fall within nudMetri's range, which keeps the defaults of 0
            ' to 100; any other value throws here.
            nudMetri.Value = recordCorrente.Metri
        Else
            recordCorrente = New LinqDataAccess.Model.metri_esplorazione
            ' A new record carries the same date and shift used in the lookup, so the save below
            ' inserts it for that pair.
            recordCorrente.Data = DataInserimentoShort
            recordCorrente.Turno = idTurnoCorrente
        End If

    End Sub

    Private Sub cmdSalva_Click(sender As Object, e As EventArgs) Handles cmdSalva.Click
        recordCorrente.Metri = nudMetri.Value
        If repository.ContainsRecord(recordCorrente) Then
            repository.Update(recordCorrente)
        Else
            repository.Add(recordCorrente)
        End If
        ' Nothing reaches the database until this Save call.
        repository.Save()
        'chiudo questa form, visto che per adesso non ci faccio null'altro 
        Close()
        'apro la form che mostra il menu principale
        frmMenuProduzione.Show()
    End Sub
End Class
