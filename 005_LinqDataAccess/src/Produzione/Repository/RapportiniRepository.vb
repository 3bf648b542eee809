Imports LinqDataAccess.Produzione.Model

Namespace Produzione.Repository

    Public Class RapportiniRepository

        ''' <summary>
        ''' The report with that id, or Nothing.
        ''' </summary>
        Public Function GetRapportinoById(ByVal db As ProduzioneDataModel, ByVal id As Integer) As rapportino
            Return db.rapportino.FirstOrDefault(Function(r) r.id = id)
        End Function

        ''' <summary>
        ''' The reports of a shift on a day (data at midnight), in id order. The query runs while the
        ''' caller reads it.
        ''' </summary>
        Public Function GetRapportiniByDataETurno(ByVal db As ProduzioneDataModel, ByVal idTurno As Integer, ByVal data As DateTime) As IQueryable(Of rapportino)
            Return db.rapportino.Where(Function(r) r.turno = idTurno AndAlso r.data = data).OrderBy(Function(r) r.id)
        End Function

        ''' <summary>
        ''' The attendance rows of a shift on a day (data at midnight).
        ''' </summary>
        Public Function GetPresenzeByDataAndTurno(ByVal db As ProduzioneDataModel, ByVal idTurno As Integer, ByVal data As DateTime) As IQueryable(Of presenza)
            Return db.presenza.Where(Function(p) p.turno = idTurno AndAlso p.data = data)
        End Function

        ''' <summary>
        ''' How many reports of the shift on that day have an activity with text.
        ''' </summary>
        Public Function CountRapportiniAttivita(ByVal db As ProduzioneDataModel, ByVal idTurno As Integer, ByVal data As DateTime) As Integer
            Return db.rapportino.Count(Function(r) r.turno = idTurno AndAlso r.data = data AndAlso
                                           r.attivita_rapportino.Any(Function(a) a.DescrizioneAttivita <> ""))
        End Function

    End Class

End Namespace
