Imports System.Data.SqlClient
Imports MireRen

Public Class frmPresenzeSabato

    Private datiOperai As New Operai

    ''' <summary>
    ''' List indices match positions in this list, so both are filled in the same order.
    ''' </summary>
    Private elencoOperai As List(Of Operai.operaio)

    Private Sub frmPresenzeSabato_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblDatiUtente.Text = NominativoCapoturno & " - Presenze sabato - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)

        Try
            lstOperai.Items.Clear()
            ' If this read fails the list stays empty, and VerificaDati then stops any insertion
            ' because nothing can be ticked.
            elencoOperai = datiOperai.GetOperaiAttiviIndennitaOrdinati
            For Each dati As Operai.operaio In elencoOperai
                lstOperai.Items.Add(dati.cognome & " " & dati.nome)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try
    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        frmMenuInserimentiPersonale.Show()
        Me.Close()
    End Sub

    Private Function VerificaDati() As Boolean
        ' The shift is checked first; once it is chosen, at least one ticked worker is still
        ' required.
        If cmbTurnoSabato.SelectedIndex < 0 Then
            MsgBox("Selezionare il turno del sabato!", MsgBoxStyle.Exclamation, "Dati incompleti")
            Return False
        ElseIf lstOperai.CheckedItems.Count < 1 Then
            MsgBox("Selezionare almeno un dipendente presente!", MsgBoxStyle.Exclamation, "Dati incompleti")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each ticked worker gets a presenza row of the Saturday shift, flagged primo_turno_sabato or
    ''' secondo_turno_sabato, beside the ordinary attendance of the day. A worker already
    ''' communicated for that shift is replaced, not doubled.
    ''' </summary>
    Private Sub cmdInserisci_Click(sender As Object, e As EventArgs) Handles cmdInserisci.Click
        ' One connection, opened only after validation, is shared by every command of the loop. It
        ' is closed after the loop or in the Catch.
        Dim db As New Database
        ' Index 0 picks the first-shift column and any other index the second. The column name is
        ' spliced into the delete from these two literals only.
        Dim turnoSabato As String = If(cmbTurnoSabato.SelectedIndex = 0, "primo_turno_sabato", "secondo_turno_sabato")

        Try
            If VerificaDati() Then
                db.ApriConnessione()
                For Each ind As Integer In lstOperai.CheckedIndices
                    ' Removing the worker's earlier row for the same day and shift first makes a
                    ' repeated insertion replace it; a row of the other Saturday shift is kept.
                    Dim elimina As New SqlCommand("delete from presenza where data = @data and matricola = @matricola and " & turnoSabato & " = 1", db.getConnection)
                    elimina.Parameters.AddWithValue("@data", DataInserimentoShort)
                    elimina.Parameters.AddWithValue("@matricola", elencoOperai.Item(ind).matricola)
                    elimina.ExecuteNonQuery()

                    ' The new id is the highest present plus one, so 41 gives 42. An empty table
                    ' returns DBNull, which gives 1.
                    Dim maxId As Object = New SqlCommand("select max(id) from presenza", db.getConnection).ExecuteScalar
                    Dim inserisci As New SqlCommand("insert into presenza (id, data, settimana, matricola, stato, turno, ore_tot, sabato, primo_turno_sabato, secondo_turno_sabato) " &
                                                    "values (@id, @data, @settimana, @matricola, 0, @turno, 8, 1, @primo, @secondo)", db.getConnection)
                    inserisci.Parameters.AddWithValue("@id", If(IsDBNull(maxId), 1, maxId + 1))
                    inserisci.Parameters.AddWithValue("@data", DataInserimentoShort)
                    ' Weeks start on Monday, and week 1 is the first week with at least four days
                    ' in the year: if 1 January is a Friday, Monday 4 January opens week 1.
                    inserisci.Parameters.AddWithValue("@settimana", DatePart(DateInterval.WeekOfYear, DataInserimento, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays))
                    inserisci.Parameters.AddWithValue("@matricola", elencoOperai.Item(ind).matricola)
                    ' The turno column takes idTurnoCorrente; the Saturday shift is told apart
                    ' only by the two flags below.
                    inserisci.Parameters.AddWithValue("@turno", idTurnoCorrente)
                    ' Exactly one of the two flags is true, matching the column used by the delete
                    ' above.
                    inserisci.Parameters.AddWithValue("@primo", cmbTurnoSabato.SelectedIndex = 0)
                    inserisci.Parameters.AddWithValue("@secondo", cmbTurnoSabato.SelectedIndex = 1)
                    inserisci.ExecuteNonQuery()
                Next
                db.ChiudiConnessione()

                MsgBox("Inserimento avvenuto correttamente", MsgBoxStyle.Information, "Presenze sabato")
                frmMenuInserimentiPersonale.Show()
                Me.Close()
            End If
        Catch ex As Exception
            ' Closes the connection when any command fails; rows already written for earlier
            ' workers in the loop stay.
            db.ChiudiConnessione()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try
    End Sub

End Class
