Imports LinqDataAccess.Produzione.Model

Namespace Produzione.Repository

    ''' <summary>
    ''' Holds no state: the only method takes the caller's context, so the entries it yields are
    ''' tracked by that context and live as long as it.
    ''' </summary>
    Public Class GlossarioAttivitaCantieriRepository

        ''' <summary>
        ''' The active glossary entries, by name.
        ''' </summary>
        Public Function GetAttivitaCantieriAttive(ByVal db As ProduzioneDataModel) As IQueryable(Of GlossarioAttivitaCantieri)
            ' Nothing runs here; the filter on Attivo and the sort by Nome become SQL when the
            ' caller enumerates the query.
            Return db.GlossarioAttivitaCantieri.Where(Function(g) g.Attivo).OrderBy(Function(g) g.Nome)
        End Function

    End Class

End Namespace
