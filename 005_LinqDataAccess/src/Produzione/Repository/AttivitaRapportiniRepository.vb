Imports System.Data.Objects
Imports LinqDataAccess.Produzione.Model

Namespace Produzione.Repository

    Public Class AttivitaRapportiniRepository

        ''' <summary>
        ''' The activity of a report (not the general one of the shift), or Nothing.
        ''' </summary>
        Public Function GetAttivitaRapportinoByIdRapportino(ByVal db As ProduzioneDataModel, ByVal idRapportino As Integer) As attivita_rapportino
            Return db.attivita_rapportino.FirstOrDefault(Function(a) a.FK_Rapportino = idRapportino AndAlso Not a.Generica)
        End Function

        ''' <summary>
        ''' The general activity of the shift leader's shift on a day (data at midnight); never
        ''' Nothing. When none is stored, a new one comes back, on the shift leader's report of a
        ''' GENERALE site (zona 2) of that day and shift or, without one, on a new report of the
        ''' first active GENERALE site and work. The new objects stay out of the context until Add,
        ''' so they are only saved when the caller adds and saves them; the report, site and work
        ''' they point to are read untracked for that reason, and can be read right away.
        ''' </summary>
        Public Function GetAttivitaGenericaByDataETurno(ByVal db As ProduzioneDataModel, ByVal idTurno As Integer, ByVal data As DateTime, ByVal matCapoturno As String) As attivita_rapportino
            Dim attivita As attivita_rapportino = db.attivita_rapportino.FirstOrDefault(
                Function(a) a.Generica AndAlso a.rapportino.turno = idTurno AndAlso a.rapportino.data = data AndAlso a.rapportino.capoturno = matCapoturno)
            If attivita IsNot Nothing Then Return attivita

            Dim rapportini As ObjectSet(Of rapportino) = db.CreateObjectSet(Of rapportino)()
            rapportini.MergeOption = MergeOption.NoTracking
            Dim rapportino As rapportino = rapportini.Include("cantiere1").Include("lavoro1").FirstOrDefault(
                Function(r) r.turno = idTurno AndAlso r.data = data AndAlso r.capoturno = matCapoturno AndAlso r.cantiere1.zona = 2)

            If rapportino Is Nothing Then
                Dim cantieri As ObjectSet(Of cantiere) = db.CreateObjectSet(Of cantiere)()
                cantieri.MergeOption = MergeOption.NoTracking
                Dim lavori As ObjectSet(Of lavoro) = db.CreateObjectSet(Of lavoro)()
                lavori.MergeOption = MergeOption.NoTracking
                Dim setup As setup = db.setup.FirstOrDefault(Function(s) s.id = 1)

                rapportino = New rapportino
                rapportino.id = If(db.rapportino.Max(Function(r) CType(r.id, Integer?)), 0) + 1
                rapportino.data = data
                rapportino.settimana = DatePart(DateInterval.WeekOfYear, data, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
                rapportino.turno = idTurno
                rapportino.capoturno = matCapoturno
                rapportino.coefficiente = If(setup Is Nothing, 0, setup.coefficiente)
                rapportino.ore_tot = 0
                rapportino.dettaglio_turno = ""
                rapportino.sabato = Weekday(data, FirstDayOfWeek.Sunday) = 7
                rapportino.conteggia_sterile = False
                rapportino.cantiere1 = cantieri.Where(Function(c) c.zona = 2 AndAlso c.attivo).OrderBy(Function(c) c.posizione).First
                rapportino.cantiere = rapportino.cantiere1.id
                rapportino.lavoro1 = lavori.Where(Function(l) l.zona = 2 AndAlso l.attivo).OrderBy(Function(l) l.posizione).First
                rapportino.lavoro = rapportino.lavoro1.id
            End If

            attivita = New attivita_rapportino
            attivita.Generica = True
            attivita.FK_Rapportino = rapportino.id
            attivita.rapportino = rapportino
            Return attivita
        End Function

        ''' <summary>
        ''' Adds an activity that the context does not track yet; a tracked one is left as it is (its
        ''' changes are saved anyway). A new general activity comes with an untracked report: a stored
        ''' one is referred to by its key, a new one is added too, referring to its site and work by key.
        ''' </summary>
        Public Sub Add(ByVal db As ProduzioneDataModel, ByVal attivita As attivita_rapportino)
            If Not db.CanAdd(attivita) Then Return
            Dim rapportino As rapportino = attivita.rapportino
            If rapportino IsNot Nothing AndAlso db.CanAdd(rapportino) Then
                If rapportino.EntityKey IsNot Nothing Then
                    attivita.rapportino = Nothing
                Else
                    rapportino.cantiere1 = Nothing
                    rapportino.lavoro1 = Nothing
                End If
            End If
            db.attivita_rapportino.AddObject(attivita)
        End Sub

    End Class

End Namespace
