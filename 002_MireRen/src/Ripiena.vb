''' <summary>
''' Reads the ripiena rows of one rapportino, each joined to its vehicle in macchine. It returns
''' them in a Hashtable keyed by the row id, with mqRipiena already worked out for each row.
''' </summary>
Public Class Ripiena

    Public Structure recordRipiena

        Dim id As Integer
        Dim idMezzo As Integer
        Dim descMezzo As String
        Dim mqMezzo As Double
        Dim ore As Double
        Dim viaggi As Double
        Dim mqRipiena As Double

    End Structure

#Region "Procedure e funzioni pubbliche"

    Public Function CaricaDati(ByVal idRapportino As Integer) As Hashtable

        Dim sql As String
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim record As recordRipiena
        Dim elenco As New Hashtable

        sql = "select r.id, r.mezzo, r.ore, r.viaggi, m.descrizione, m.mq "
        ' The left join leaves descrizione and mq NULL for a vehicle missing from macchine.
        ' Those NULLs are read below as an empty description and zero square metres.
        sql += "from ripiena as r left join macchine as m on r.mezzo = m.id "
        sql += "where r.rapportino = " & idRapportino

        Try

            utility.ApriConnessione()

            reader = utility.LeggiDati(sql)

            ' record is a structure, so each Add stores its own copy, and reusing the variable
            ' across iterations does not alter rows already added.
            While reader.Read
                record.id = reader.Item("id")
                record.idMezzo = reader.Item("mezzo")
                If IsDBNull(reader.Item("descrizione")) Then
                    record.descMezzo = ""
                Else
                    record.descMezzo = reader.Item("descrizione")
                End If
                If IsDBNull(reader.Item("mq")) Then
                    record.mqMezzo = 0
                Else
                    record.mqMezzo = reader.Item("mq")
                End If
                record.ore = reader.Item("ore")
                record.viaggi = reader.Item("viaggi")

                ' mqRipiena is viaggi times the vehicle's mq; for example, 12 viaggi with mq 3.5
                ' gives 42, and a vehicle without mq yields 0.
                record.mqRipiena = record.viaggi * record.mqMezzo

                elenco.Add(record.id, record)
            End While

            reader.Close()
            utility.ChiudiConnessione()

            Return elenco

        Catch ex As Exception
            ' The reader may be Nothing or already closed when the failure happens, so it is
            ' closed only if still open, before the connection is closed.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Caricamento non riuscito. " & ex.Message)
        End Try

    End Function

#End Region

End Class
