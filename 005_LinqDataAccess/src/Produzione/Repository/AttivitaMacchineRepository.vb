Imports LinqDataAccess.Produzione.Model

Namespace Produzione.Repository

    Public Class AttivitaMacchineRepository

        ''' <summary>
        ''' The machine activity with that id, or Nothing.
        ''' </summary>
        Public Function GetAttivitaMacchineById(ByVal db As ProduzioneDataModel, ByVal id As Integer) As AttivitaMacchine
            Return db.AttivitaMacchine.FirstOrDefault(Function(a) a.Id = id)
        End Function

        ''' <summary>
        ''' The active activities of a machine.
        ''' </summary>
        Public Function GetAttivitaDisponibiliMacchina(ByVal db As ProduzioneDataModel, ByVal idMacchina As Integer) As IQueryable(Of AttivitaMacchine)
            Return db.AttivitaMacchine.Where(Function(a) a.Attivo AndAlso a.FK_Macchina = idMacchina)
        End Function

    End Class

End Namespace
