Public Class UtilizzoEsplosivo
    Structure recordUtilizzoEsplosivo
        Dim id As Integer
        Dim idEsplosivo As Integer
        Dim descEsplosivo As String
        Dim quantita As Double
    End Structure

    'carica tutti gli esplosivi utilizzati in un rapportino
    Public Function CaricaDati(ByVal idRapportino As Integer) As Hashtable
        Dim sql As String
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim tempRecord As recordUtilizzoEsplosivo
        Dim elencoUtilizzi As New Hashtable

        sql = "select ue.id, ue.esplosivo, ue.quantita, e.descrizione "
        ' With the left join, a usage row with no matching explosive gives a DBNull descrizione.
        ' That value is read as an empty description, so the row is still included.
        sql = sql & "from utilizzo_esplosivo as ue left join esplosivo as e on ue.esplosivo = e.id "
        sql = sql & "where ue.rapportino = " & idRapportino

        Try
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            Do While rdr.Read()
                tempRecord.id = rdr("id")
                tempRecord.idEsplosivo = rdr("esplosivo")
                tempRecord.quantita = rdr("quantita")
                tempRecord.descEsplosivo = rdr("descrizione").ToString()
                ' Entries are keyed by utilizzo_esplosivo.id. A repeated id would make Add throw.
                elencoUtilizzi.Add(tempRecord.id, tempRecord)
            Loop
            rdr.Close()
            utility.ChiudiConnessione()
            Return elencoUtilizzi
        Catch ex As Exception
            If rdr IsNot Nothing Then rdr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dettagli utilizzo esplosivo. " & ex.Message)
        End Try
    End Function

End Class
