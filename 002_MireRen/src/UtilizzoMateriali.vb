' Loads the materials used for one rapportino into a Hashtable keyed by the usage row id, with
' each value a recordUtilizzoMateriali. The join to materiale supplies the description and unit,
' and empty strings stand in when they are missing. The method opens the connection, reads, then
' closes the reader before the connection. On failure it closes whatever is still open and
' rethrows with a prefixed message.
Imports System.Data.SqlClient
Public Class UtilizzoMateriali


    Structure recordUtilizzoMateriali
        Dim id As Integer
        Dim idMateriale As Integer
        Dim descMateriale As String
        Dim quantita As Double
        Dim unita As String
    End Structure

    Function CaricaDati(ByVal idRapportino As Integer) As Hashtable

        Dim sql As String

        Dim dr As SqlDataReader = Nothing
        ' Reused across rows. Being a Structure, it is boxed as a copy when added, so each entry
        ' keeps its own values.
        Dim tempRecord As recordUtilizzoMateriali
        Dim tempHashtable As New Hashtable

        sql = "select um.id, um.materiale, um.quantita, m.descrizione, m.unita "
        sql &= "from utilizzo_materiale as um left join materiale as m on um.materiale = m.id "
        sql &= "where um.rapportino = " & idRapportino
        Try
            utility.ApriConnessione()
            dr = utility.LeggiDati(sql)

            Do While dr.Read
                tempRecord.id = dr("id")
                tempRecord.idMateriale = dr("materiale")
                tempRecord.quantita = dr("quantita")
                ' A usage row whose material is absent from materiale gets "" here and for the
                ' unit below.
                tempRecord.descMateriale = If(IsDBNull(dr("descrizione")), "", dr("descrizione"))
                If IsDBNull(dr("unita")) Then
                    tempRecord.unita = ""
                Else
                    tempRecord.unita = dr("unita")
                End If
                ' Hashtable.Add throws on a key that is already present, and the Catch then ends
                ' the whole load.
                tempHashtable.Add(tempRecord.id, tempRecord)

            Loop
            dr.Close()
            utility.ChiudiConnessione()
            Return tempHashtable
        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dettagli utilizzo esplosivo. " & ex.Message)
        End Try


    End Function
End Class
