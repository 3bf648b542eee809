Imports LinqDataAccess.Model

Namespace Repository

    ''' <summary>
    ''' The exploration advance metres per day and shift. It keeps its own context: what Add and
    ''' Update record is written by Save.
    ''' </summary>
    Public Class MetriEsplorazioneRepository

        Private db As Produzione.Model.ProduzioneDataModel = LinqDALGlobals.Instance.GetNewProduzioneDataContext()

        Public Function ContainsRecordByDataETurno(ByVal data As DateTime, ByVal turno As Integer) As Boolean
            Return db.metri_esplorazione.Any(Function(m) m.Data = data AndAlso m.Turno = turno)
        End Function

        ''' <summary>
        ''' The record of that day (data at midnight) and shift, or Nothing.
        ''' </summary>
        Public Function GetMetriByDataETurno(ByVal data As DateTime, ByVal turno As Integer) As metri_esplorazione
            Return db.metri_esplorazione.FirstOrDefault(Function(m) m.Data = data AndAlso m.Turno = turno)
        End Function

        ''' <summary>
        ''' True when a record with that Id is stored.
        ''' </summary>
        Public Function ContainsRecord(ByVal record As metri_esplorazione) As Boolean
            Dim id As Integer = record.Id
            Return db.metri_esplorazione.Any(Function(m) m.Id = id)
        End Function

        ''' <summary>
        ''' Marks a record read from this repository as changed, for Save.
        ''' </summary>
        Public Sub Update(ByVal record As metri_esplorazione)
            db.ObjectStateManager.ChangeObjectState(record, System.Data.EntityState.Modified)
        End Sub

        Public Sub Add(ByVal record As metri_esplorazione)
            db.metri_esplorazione.AddObject(record)
        End Sub

        Public Sub Save()
            db.SaveChanges()
        End Sub

    End Class

End Namespace
