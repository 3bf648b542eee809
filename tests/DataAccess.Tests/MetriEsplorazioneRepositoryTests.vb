Imports LinqDataAccess.Model
Imports LinqDataAccess.Repository

Public Class MetriEsplorazioneRepositoryTests

    ''' <summary>
    ''' What frmMetriAvanzamento does on load and on save, for one day and shift.
    ''' </summary>
    Private Sub SalvaMetri(ByVal metri As Decimal)
        Dim repository As New MetriEsplorazioneRepository
        Dim record As metri_esplorazione
        ' The lookup by day and shift returns the stored row if there is one, so a second call
        ' edits the first call's row rather than starting a new one.
        If repository.ContainsRecordByDataETurno(Dati.Giorno, 1) Then
            record = repository.GetMetriByDataETurno(Dati.Giorno, 1)
        Else
            record = New metri_esplorazione With {.Data = Dati.Giorno, .Turno = 1}
        End If
        record.Metri = metri
        ' ContainsRecord chooses between Update and Add. On the second call, the record read back
        ' takes the Update path.
        If repository.ContainsRecord(record) Then
            repository.Update(record)
        Else
            repository.Add(record)
        End If
        repository.Save()
    End Sub

    <Fact>
    Public Sub AddThenUpdate_KeepsOneRowWithTheLastMetres()
        Dati.Prepara()

        SalvaMetri(12.5D)
        Assert.Equal(12.5D, CDec(TestDb.Leggi("select Metri from metri_esplorazione").Rows(0)(0)))
        SalvaMetri(20.25D)

        Dim righe = TestDb.Leggi("select Data, Turno, Metri from metri_esplorazione")
        ' Single fails if the second save added a row instead of updating: 12.5 must have been
        ' replaced by 20.25.
        Assert.Equal({Dati.Giorno, 1, 20.25D}, righe.Rows.Cast(Of DataRow).Single.ItemArray)
    End Sub

End Class
