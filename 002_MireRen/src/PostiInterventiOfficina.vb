''' <summary>
''' Caches the rows of posti_interventi_officina in two Hashtables keyed by integer id, split on the
''' attivo flag, and keeps them in step with the writes it sends to the database.
''' CaricaPostiInterventi fills both tables from a single query, so the getters reflect the database
''' only after it has run. Each write method runs its SQL first and touches the cache only when
''' utility.EseguiSql returns. getMaxId supplies the next free id for InserisciPosto.
''' </summary>
Public Class PostiInterventiOfficina

    ''' <summary>
    ''' Active entries keyed by boxed Integer id, with values of type recordPostoIntervento. Lookups
    ''' need an Integer key, because a Long of the same value does not match.
    ''' </summary>
    Private elencoPostiInterventiAttivi As New Hashtable
    ''' <summary>
    ''' Inactive entries, same layout. ModificaPosto removes the id from the other table, so after
    ''' an edit an id sits in only one of them.
    ''' </summary>
    Private elencoPostiInterventiInattivi As New Hashtable

    Structure recordPostoIntervento
        Public id As Integer
        Public descrizione As String
        Public attivo As Boolean
    End Structure

    ''' <summary>
    ''' max(id) + 1, or 1 when the table has no rows and max returns NULL; for example, ids 1, 2 and
    ''' 6 give 7.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim sql As String = ""
        Dim dr As SqlClient.SqlDataReader
        Dim maxId As Integer = 1
        sql = "select max(id) from posti_interventi_officina"

        Try
            utility.ApriConnessione()

            dr = utility.LeggiDati(sql)

            If dr.Read = True And Not IsDBNull(dr.Item(0)) Then
                maxId = dr.Item(0) + 1
            End If

            dr.Close()
            utility.ChiudiConnessione()

            Return maxId
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " _
                                & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the live table, so callers see later changes and their edits alter the cache.
    ''' </summary>
    Public Function getPostiAttivi() As Hashtable
        Return elencoPostiInterventiAttivi
    End Function

    Public Function getPostiInattivi() As Hashtable
        Return elencoPostiInterventiInattivi
    End Function

    ''' <summary>
    ''' Unlike Operai.CaricaOperai, this reads every row in one query and routes each by its attivo
    ''' column. Both tables are cleared first, so a failure part way leaves them holding only the
    ''' rows read so far.
    ''' </summary>
    Public Sub CaricaPostiInterventi()
        Dim sql As String

        elencoPostiInterventiAttivi.Clear()
        elencoPostiInterventiInattivi.Clear()

        sql = "select * from posti_interventi_officina"

        Try
            utility.ApriConnessione()

            Dim dr As SqlClient.SqlDataReader = utility.LeggiDati(sql)
            While dr.Read
                Dim tempPosto As New recordPostoIntervento
                tempPosto.id = dr.Item("id")
                tempPosto.descrizione = dr.Item("descrizione")
                tempPosto.attivo = dr.Item("attivo")

                If tempPosto.attivo Then
                    ' Add throws on a repeated id, which aborts the load through the Catch.
                    elencoPostiInterventiAttivi.Add(tempPosto.id, tempPosto)
                Else
                    elencoPostiInterventiInattivi.Add(tempPosto.id, tempPosto)
                End If
            End While
            dr.Close()
            utility.ChiudiConnessione()

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento sistemi officina. " _
                               & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' No column list, so values bind positionally as id, descrizione, attivo. The id must not
    ''' already be cached, because the Add below throws on an existing key.
    ''' </summary>
    Public Sub InserisciPosto(ByVal nuovoPosto As recordPostoIntervento)
        Dim sql As String

        sql = "insert into posti_interventi_officina values(" & nuovoPosto.id
        sql += ", '" & Replace(nuovoPosto.descrizione, "'", "''")
        If nuovoPosto.attivo Then
            ' The closing quote of descrizione is emitted together with the flag, giving for
            ' example values(5, 'text', 1).
            sql += "', 1)"
        Else
            sql += "', 0)"
        End If

        Try
            utility.EseguiSql(sql)

            If nuovoPosto.attivo Then
                elencoPostiInterventiAttivi.Add(nuovoPosto.id, nuovoPosto)
            Else
                elencoPostiInterventiInattivi.Add(nuovoPosto.id, nuovoPosto)
            End If

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento nuovo sistema officina. " _
                                & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites descrizione and attivo for the given id and moves the cached entry to match. The
    ''' Item setter adds or replaces, and Remove ignores a missing id, so the move works whichever
    ''' table held the entry.
    ''' </summary>
    Public Sub ModificaPosto(ByVal tempPosto As recordPostoIntervento)
        Dim sql As String

        sql = "update posti_interventi_officina set descrizione = '" & Replace(tempPosto.descrizione, "'", "''")
        If tempPosto.attivo Then
            sql += "', attivo = 1"
        Else
            sql += "', attivo = 0"
        End If
        sql += " where id = " & tempPosto.id

        Try
            utility.EseguiSql(sql)

            'aggiorno elenchi in memoria
            If tempPosto.attivo Then
                elencoPostiInterventiInattivi.Remove(tempPosto.id)
                elencoPostiInterventiAttivi.Item(tempPosto.id) = tempPosto
            Else
                elencoPostiInterventiAttivi.Remove(tempPosto.id)
                elencoPostiInterventiInattivi.Item(tempPosto.id) = tempPosto
            End If

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica sistema officina. " _
                                & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets attivo = 0 by id and moves the entry to the inactive table. Add throws if the id is
    ''' already there, and the error surfaces as a disable error.
    ''' </summary>
    Public Sub DisabilitaPosto(ByVal tempPosto As recordPostoIntervento)
        Dim sql As String

        sql = "update posti_interventi_officina set attivo = " _
            & "0 where id = " & tempPosto.id

        Try
            utility.EseguiSql(sql)

            elencoPostiInterventiAttivi.Remove(tempPosto.id)
            elencoPostiInterventiInattivi.Add(tempPosto.id, tempPosto)

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore disabilitazione sistema officina. " _
                                & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of DisabilitaPosto. Remove runs first, and Add throws if the id is already active.
    ''' </summary>
    Public Sub RiabilitaPosto(ByVal tempPosto As recordPostoIntervento)
        Dim sql As String

        sql = "update posti_interventi_officina set attivo = " _
            & "1 where id = " & tempPosto.id

        Try
            utility.EseguiSql(sql)

            elencoPostiInterventiInattivi.Remove(tempPosto.id)
            elencoPostiInterventiAttivi.Add(tempPosto.id, tempPosto)

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore riabilitazione sistema officina. " _
                                & ex.Message)
        End Try
    End Sub

End Class
