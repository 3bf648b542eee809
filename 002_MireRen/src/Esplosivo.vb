''' <summary>
''' Keeps an in-memory copy of the rows of the esplosivo table, split by the attivo flag into two
''' Hashtables keyed by id. CaricaDati fills both tables from the database, and getMaxId gives the
''' id for a new record. The insert, edit, disable and re-enable methods first run their SQL through
''' utility.EseguiSql and then update the Hashtables, so the cache changes only when the statement
''' did not throw. Every failure is rethrown as a new Exception whose message adds an Italian prefix
''' to the original text.
''' </summary>
Public Class Esplosivo

    Structure esplosivo
        Public id As Integer
        Public descrizione As String
        Public posizione As Integer
        Public attivo As Boolean
        Public codiceMagazzino As String
        Public costo As Double
    End Structure

    Dim elencoEsplosiviAttivi As New Hashtable
    Dim elencoEsplosiviInattivi As New Hashtable

    Public Function getMaxId() As Integer
        Dim sql As String
        Dim reader As SqlClient.SqlDataReader

        ' The default of 1 is kept when the table is empty, because max(id) then returns NULL; for
        ' example, if the highest id is 7, the method returns 8.
        getMaxId = 1

        sql = "select max(id) from esplosivo"

        Try
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)
            If reader.Read And Not IsDBNull(reader.Item(0)) Then
                getMaxId = reader.Item(0) + 1
            End If
            reader.Close()
            utility.ChiudiConnessione()
            Return getMaxId
        Catch ex As Exception
            ' The connection is closed on failure too, so a failed read does not leave it open for
            ' the next call.
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try

    End Function

    Public Sub CaricaDati()
        Dim sql As String
        Dim reader As SqlClient.SqlDataReader
        ' esplosivo is a Structure, so each Add stores a boxed copy and reusing temp on every row
        ' does not overwrite the earlier entries.
        Dim temp As New esplosivo

        sql = "select * from esplosivo"

        Try
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            While reader.Read
                temp.id = reader.Item("id")
                temp.descrizione = reader.Item("descrizione")
                temp.posizione = reader.Item("posizione")
                temp.attivo = reader.Item("attivo")
                ' A NULL costo becomes 0 and a NULL codiceMagazzino becomes an empty string, so
                ' the cached values are never DBNull.
                If IsDBNull(reader.Item("costo")) Then
                    temp.costo = 0
                Else
                    temp.costo = reader.Item("costo")
                End If
                If IsDBNull(reader.Item("codiceMagazzino")) Then
                    temp.codiceMagazzino = ""
                Else
                    temp.codiceMagazzino = reader.Item("codiceMagazzino")
                End If
                ' Hashtable.Add throws on a duplicate key, so this expects both tables to be
                ' empty; a second call on the same instance fails at the first id already loaded.
                If temp.attivo Then
                    elencoEsplosiviAttivi.Add(temp.id, temp)
                Else
                    elencoEsplosiviInattivi.Add(temp.id, temp)
                End If
            End While
            reader.Close()

            utility.ChiudiConnessione()
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati esplosivi. " & ex.Message)
        End Try
    End Sub

    Public Sub InserisciEsplosivo(ByVal nuovoEsplosivo As esplosivo)
        ' Without a column list, the values must follow the table's column order: id, descrizione,
        ' posizione, attivo, codiceMagazzino, costo.
        Dim sql As String = "insert into esplosivo values(" & nuovoEsplosivo.id
        ' Doubling each apostrophe keeps text such as O'Neil inside the SQL literal, as 'O''Neil'.
        sql &= ", '" & Replace(nuovoEsplosivo.descrizione, "'", "''")
        sql &= "', " & nuovoEsplosivo.posizione
        If nuovoEsplosivo.attivo Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If
        sql &= ", '" & Replace(nuovoEsplosivo.codiceMagazzino, "'", "''")
        sql &= "', " & utility.ConvertiAPunto(nuovoEsplosivo.costo) & ")"
        Try
            utility.EseguiSql(sql)
            If nuovoEsplosivo.attivo Then
                elencoEsplosiviAttivi.Add(nuovoEsplosivo.id, nuovoEsplosivo)
            Else
                elencoEsplosiviInattivi.Add(nuovoEsplosivo.id, nuovoEsplosivo)
            End If
        Catch ex As Exception
            Throw New Exception("Errore inserimento nuovo tipo esplosivo. " & ex.Message)
        End Try
    End Sub

    Public Sub ModificaEsplosivo(ByVal tempEsplosivo As esplosivo)
        Dim sql As String = "update esplosivo set descrizione = '" & Replace(tempEsplosivo.descrizione, "'", "''")
        sql &= "', posizione = " & tempEsplosivo.posizione

        sql &= ", costo = " & utility.ConvertiAPunto(tempEsplosivo.costo)

        sql &= ", attivo = "
        If tempEsplosivo.attivo Then
            sql &= "1"
        Else
            sql &= "0"
        End If
        sql &= ", codiceMagazzino = '" & Replace(tempEsplosivo.codiceMagazzino, "'", "''") & "' "

        sql &= " where id = " & tempEsplosivo.id
        Try
            utility.EseguiSql(sql)
            ' Remove does nothing when the key is missing, and setting Item adds or replaces the
            ' entry, so the record ends up in the right table whichever one held it before.
            If tempEsplosivo.attivo Then
                elencoEsplosiviInattivi.Remove(tempEsplosivo.id)
                elencoEsplosiviAttivi.Item(tempEsplosivo.id) = tempEsplosivo
            Else
                elencoEsplosiviAttivi.Remove(tempEsplosivo.id)
                elencoEsplosiviInattivi.Item(tempEsplosivo.id) = tempEsplosivo
            End If
        Catch ex As Exception
            Throw New Exception("Errore modifica dati esplosivo. " & ex.Message)
        End Try
    End Sub

    Public Sub DisabilitaEsplosivo(ByVal tempEsplosivo As esplosivo)
        Dim sql As String = "update esplosivo set attivo = 0 where id = " & tempEsplosivo.id
        Try
            utility.EseguiSql(sql)
            ' Add throws if the id is already among the inactive ones, and that error is reported
            ' as a disable failure even though the UPDATE has already run.
            elencoEsplosiviAttivi.Remove(tempEsplosivo.id)
            elencoEsplosiviInattivi.Add(tempEsplosivo.id, tempEsplosivo)
        Catch ex As Exception
            Throw New Exception("Errore disattivazione esplosivo. " & ex.Message)
        End Try
    End Sub

    Public Sub RiabilitaEsplosivo(ByVal tempEsplosivo As esplosivo)
        Dim sql As String = "update esplosivo set attivo = 1 where id = " & tempEsplosivo.id
        Try
            utility.EseguiSql(sql)
            elencoEsplosiviInattivi.Remove(tempEsplosivo.id)
            elencoEsplosiviAttivi.Add(tempEsplosivo.id, tempEsplosivo)
        Catch ex As Exception
            Throw New Exception("Errore riattivazione esplosivo. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the table itself, not a copy, so callers see later changes and can change the cache
    ''' directly.
    ''' </summary>
    Public Function getEsplosiviAttivi() As Hashtable
        Return elencoEsplosiviAttivi
    End Function

    Public Function getEsplosiviInattivi() As Hashtable
        Return elencoEsplosiviInattivi
    End Function

End Class
