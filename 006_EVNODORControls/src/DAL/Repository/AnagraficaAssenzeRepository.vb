Imports EVNODOR.Controls.DAL.Model

Namespace DAL.Repository

    ''' <summary>
    ''' Builds the grid table from a data context that the caller passes in, so this class neither
    ''' creates nor disposes the context.
    ''' </summary>
    Public Class AnagraficaAssenzeRepository

        ''' <summary>
        ''' The attendance anomalies entered for the day, in Id order, as a table for a grid: Id,
        ''' Matricola, Operaio (worker's name), TipoVariazione, Data, Note, CaricatoDa (shift leader's
        ''' name), MatricolaCapoturno.
        ''' </summary>
        Public Function GetIndennitaAssegnate(ByVal db As PMDataModel, ByVal giorno As DateTime) As DataTable
            ' The column order here must match the value order in Rows.Add below; changing one
            ' without the other shifts values into the wrong columns.
            Dim tabella As New DataTable
            tabella.Columns.Add("Id", GetType(Integer))
            tabella.Columns.Add("Matricola", GetType(String))
            tabella.Columns.Add("Operaio", GetType(String))
            tabella.Columns.Add("TipoVariazione", GetType(String))
            tabella.Columns.Add("Data", GetType(DateTime))
            tabella.Columns.Add("Note", GetType(String))
            tabella.Columns.Add("CaricatoDa", GetType(String))
            tabella.Columns.Add("MatricolaCapoturno", GetType(String))

            ' The day runs from midnight to the next midnight, end excluded, and any time on
            ' giorno is ignored. For example, an anomaly at 6 May 23:59 is listed for 6 May, but
            ' one at 7 May 00:00 is not.
            Dim dal As DateTime = giorno.Date
            Dim al As DateTime = dal.AddDays(1)
            ' Both joins are inner joins on operaio, so an anomaly whose worker or shift leader
            ' has no operaio row is left out of the table.
            Dim anomalie = From a In db.anomalie_presenze_operai
                           Join o In db.operaio On a.Matricola Equals o.matricola
                           Join c In db.operaio On a.MatricolaCapoturno Equals c.matricola
                           Where a.Data >= dal AndAlso a.Data < al
                           Order By a.Id
                           Select a.Id, a.Matricola, o.cognome, o.nome, a.TipoVariazione, a.Data, a.Note,
                                  cognomeCapoturno = c.cognome, nomeCapoturno = c.nome, a.MatricolaCapoturno
            For Each a In anomalie
                ' Names are written surname first. For example, cognome Bianchi and nome Luca give
                ' "Bianchi Luca" in both the Operaio and CaricatoDa columns.
                tabella.Rows.Add(a.Id, a.Matricola, a.cognome & " " & a.nome, a.TipoVariazione, a.Data, a.Note,
                                 a.cognomeCapoturno & " " & a.nomeCapoturno, a.MatricolaCapoturno)
            Next
            Return tabella
        End Function

    End Class

End Namespace
