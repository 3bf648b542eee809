Imports LinqDataAccess.Produzione.Model

Namespace Produzione.Repository

    Public Class ProduzioneRepository

        ''' <summary>
        ''' The ramp excavation metres of the reports dated from dal to al, both included; 0 when
        ''' there are none.
        ''' </summary>
        Public Function GetMetriScavoRampe(ByVal db As ProduzioneDataModel, ByVal dal As DateTime, ByVal al As DateTime) As Decimal
            Return If(db.rapportino.Where(Function(r) r.data >= dal AndAlso r.data <= al).Sum(Function(r) r.metri_scavo), 0D)
        End Function

    End Class

End Namespace
