Imports LinqDataAccess.Produzione.Model

Namespace Produzione.Repository

    Public Class RipienaRepository

        ''' <summary>
        ''' Writes on the report the materials marked for automatic insertion on backfill, for the
        ''' cubic metres that the plant's record placed (cycles times the m³ of one cycle of its
        ''' machine): cement and fluidifier by the work's own figures per m³, the others by their
        ''' ValorePerMQRipiena. A material already on the report gets its quantity replaced, so a
        ''' second call never doubles it. Saves the changes.
        ''' </summary>
        Public Sub CheckMaterialiAutomaticiRipiena(ByVal db As ProduzioneDataModel, ByVal idRapportino As Integer, ByVal idRecordRipiena As Integer, ByVal cicli As Double)
            Dim lavoro As lavoro = db.rapportino.First(Function(r) r.id = idRapportino).lavoro1
            Dim metriCubi As Double = cicli * db.ripiena.First(Function(r) r.id = idRecordRipiena).macchine.mq
            Dim nuovoId As Integer = If(db.utilizzo_materiale.Max(Function(u) CType(u.id, Integer?)), 0) + 1

            For Each materiale As materiale In db.materiale.Where(Function(m) m.InserimentoAutoRipiena).ToList
                Dim perMetroCubo As Double
                If materiale.Cemento Then
                    perMetroCubo = lavoro.cemento
                ElseIf materiale.Fluidificante Then
                    perMetroCubo = lavoro.fluidificante
                Else
                    perMetroCubo = If(materiale.ValorePerMQRipiena, 0)
                End If

                Dim idMateriale As Integer = materiale.id
                Dim utilizzo As utilizzo_materiale = db.utilizzo_materiale.FirstOrDefault(Function(u) u.rapportino = idRapportino AndAlso u.materiale = idMateriale)
                If utilizzo Is Nothing Then
                    utilizzo = New utilizzo_materiale
                    utilizzo.id = nuovoId
                    utilizzo.rapportino = idRapportino
                    utilizzo.materiale = idMateriale
                    db.utilizzo_materiale.AddObject(utilizzo)
                    nuovoId += 1
                End If
                utilizzo.quantita = perMetroCubo * metriCubi
            Next

            db.SaveChanges()
        End Sub

    End Class

End Namespace
