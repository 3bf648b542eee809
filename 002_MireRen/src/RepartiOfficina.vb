''' <summary>
''' Keeps an in-memory copy of the reparti_officina table, split into two Hashtables keyed by id:
''' one for active rows and one for inactive ones. CaricaReparti fills both from the database. The
''' insert, modify, disable and re-enable methods first run their SQL through utility.EseguiSql and
''' only then mirror the change in the tables, so a statement that throws leaves them as they were.
''' getMaxId supplies the next id to put in a new record before InserisciReparto is called.
''' </summary>
Public Class RepartiOfficina

    Private elencoRepartiAttivi As New Hashtable
    Private elencoRepartiInattivi As New Hashtable

    Public Structure recordRepartoOfficina

        Dim id As Integer
        Dim descrizione As String
        Dim attivo As Boolean

    End Structure

#Region "Funzioni pubbliche"

    ''' <summary>
    ''' Returns the highest stored id plus one. For example, it returns 8 when the largest id is 7,
    ''' and 1 when the table is empty and max(id) is NULL.
    ''' </summary>
    Public Function getMaxId() As Integer

        Dim res As Integer = 1
        Dim reader As SqlClient.SqlDataReader
        Dim sql As String

        sql = "select max(id) from reparti_officina"

        Try

            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)
            If reader.Read And Not IsDBNull(reader.Item(0)) Then res = reader.Item(0) + 1
            reader.Close()
            utility.ChiudiConnessione()

            Return res


        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Hands out the same Hashtable this class updates, so callers see later changes and any edit
    ''' they make alters the cache.
    ''' </summary>
    Public Function getRepartiAttivi() As Hashtable
        Return elencoRepartiAttivi
    End Function

    Public Function getRepartiInattivi() As Hashtable
        Return elencoRepartiInattivi
    End Function

    Public Sub CaricaReparti()

        Dim reader As SqlClient.SqlDataReader
        Dim sql As String
        Dim tempStruct As recordRepartoOfficina

        ' Emptying both tables first makes a reload replace their earlier contents instead of
        ' adding to them; otherwise Hashtable.Add would throw on ids already present.
        elencoRepartiAttivi.Clear()
        elencoRepartiInattivi.Clear()

        sql = "select * from reparti_officina"

        Try

            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            While reader.Read
                tempStruct = New recordRepartoOfficina
                tempStruct.id = reader.Item("id")
                tempStruct.descrizione = reader.Item("descrizione")
                tempStruct.attivo = reader.Item("attivo")

                ' The attivo flag alone decides which table a row lands in, so each row read goes
                ' to one table only.
                If tempStruct.attivo Then
                    elencoRepartiAttivi.Add(tempStruct.id, tempStruct)
                Else
                    elencoRepartiInattivi.Add(tempStruct.id, tempStruct)
                End If

            End While

            reader.Close()
            utility.ChiudiConnessione()

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento sistemi officina. " & ex.Message)
        End Try

    End Sub

    Public Sub InserisciReparto(ByVal nuovoReparto As recordRepartoOfficina)

        Dim sql As String

        sql = "insert into reparti_officina values(" & nuovoReparto.id
        ' Single quotes in the description are doubled so the SQL literal stays closed; for
        ' example, L'officina is written as L''officina.
        sql += ", '" & Replace(nuovoReparto.descrizione, "'", "''")

        If nuovoReparto.attivo Then
            sql += "', 1)"
        Else
            sql += "', 0)"
        End If

        Try

            utility.EseguiSql(sql)
            ' The cache is touched only after the statement succeeds, and Hashtable.Add throws if
            ' the id is already cached.
            If nuovoReparto.attivo Then elencoRepartiAttivi.Add(nuovoReparto.id, nuovoReparto) Else elencoRepartiInattivi.Add(nuovoReparto.id, nuovoReparto)

        Catch ex As Exception
            utility.ChiudiConnessione() : Throw New Exception("Errore inserimento nuovo sistema officina. " & ex.Message)
        End Try

    End Sub

    Public Sub ModificaReparto(ByVal tempReparto As recordRepartoOfficina)

        Dim sql As String

        sql = "update reparti_officina set descrizione = '" & Replace(tempReparto.descrizione, "'", "''")

        If tempReparto.attivo Then
            sql += "', attivo = 1"
        Else
            sql += "', attivo = 0"
        End If

        sql += " where id = " & tempReparto.id

        Try

            utility.EseguiSql(sql)
            ' Removing the id from both tables before assigning through Item moves a record whose
            ' attivo flag changed. Remove ignores a missing key and Item adds or replaces, so
            ' neither step throws whether or not the id is present.
            elencoRepartiAttivi.Remove(tempReparto.id) : elencoRepartiInattivi.Remove(tempReparto.id)
            If tempReparto.attivo Then elencoRepartiAttivi.Item(tempReparto.id) = tempReparto Else elencoRepartiInattivi.Item(tempReparto.id) = tempReparto

        Catch ex As Exception
            utility.ChiudiConnessione() : Throw New Exception("Errore modifica sistema officina. " & ex.Message)
        End Try

    End Sub

    Public Sub DisabilitaReparto(ByVal tempReparto As recordRepartoOfficina)

        Dim sql As String

        sql = "update reparti_officina set attivo = 0 where id = " & tempReparto.id

        Try

            utility.EseguiSql(sql)
            elencoRepartiAttivi.Remove(tempReparto.id)
            elencoRepartiInattivi.Add(tempReparto.id, tempReparto)

        Catch ex As Exception
            utility.ChiudiConnessione() : Throw New Exception("Errore disabilitazione sistema officina. " & ex.Message)
        End Try

    End Sub

    Public Sub RiabilitaReparto(ByVal tempSistema As recordRepartoOfficina)

        Dim sql As String

        sql = "update reparti_officina set attivo = 1 where id = " & tempSistema.id

        Try

            utility.EseguiSql(sql)
            elencoRepartiAttivi.Add(tempSistema.id, tempSistema)
            elencoRepartiInattivi.Remove(tempSistema.id)

        Catch ex As Exception
            utility.ChiudiConnessione() : Throw New Exception("Errore riabilitazione sistema officina. " & ex.Message)
        End Try

    End Sub

#End Region

End Class
