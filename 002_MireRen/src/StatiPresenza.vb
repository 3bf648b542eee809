' Keeps the stato_presenza table in memory as two Hashtables keyed by id_stato, one for active
' states and one for inactive states, and mirrors every change made through this class into them.
' CaricaStati fills the two tables with separate queries. The insert, edit, deactivate and
' reactivate methods run their SQL through utility.EseguiSql and update the matching table only if
' no exception was raised. getMaxId supplies the next id_stato, which the caller must put into the
' record before calling InserisciStato. The getters return the live tables, so they reflect every
' later load and edit.
Imports System.Data.SqlClient
Public Class StatiPresenza

    ''' <summary>
    ''' One row of stato_presenza. Beyond the descriptive fields it carries five boolean flags, each
    ''' stored as a 1/0 bit column of the same or a similar name.
    ''' </summary>
    Public Structure recordStatoPresenza

        Dim id As Integer
        Dim descrizione As String
        Dim attivo As Boolean
        Dim posizione As Integer
        Dim description As String

        Dim carica_capoturno As Boolean
        Dim carica_operaio As Boolean
        Dim presente As Boolean
        Dim manutenzione As Boolean
        Dim sostituzioneCapoturno As Boolean

    End Structure

    ''' <summary>
    ''' Active states keyed by id; elencoStatiInattivi holds the inactive ones.
    ''' </summary>
    Dim elencoStatiAttivi As New Hashtable
    Dim elencoStatiInattivi As New Hashtable

    ''' <summary>
    ''' restituisce l'id massimo
    ''' </summary>
    Public Function getMaxId() As Integer

        Dim richiesta As String
        Dim lettore As SqlDataReader
        Dim id As Integer = 1

        ' The key column here is id_stato, not id. An empty table gives NULL, so the result stays
        ' 1; otherwise it is the largest id_stato plus one.
        richiesta = "select max(id_stato) from stato_presenza"

        Try

            utility.ApriConnessione()
            lettore = utility.LeggiDati(richiesta)

            If lettore.Read And Not IsDBNull(lettore(0)) Then

                id = lettore.Item(0) + 1

            End If

            lettore.Close()
            utility.ChiudiConnessione()

            Return id
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' inserisce un nuovo record nel database
    ''' </summary>
    Public Sub InserisciStato(ByVal nuovoStato As recordStatoPresenza)

        Dim richiesta As String

        ' The positional insert must match the table's column order: id_stato, descrizione,
        ' attivo, posizione, description, then the five flags. For an active state with id 3 and
        ' no flags set, the text becomes "values (3, 'Ferie', 1, 0, 'Holiday', 0, 0, 0, 0, 0)".
        richiesta = "insert into stato_presenza values (" & nuovoStato.id
        richiesta = richiesta & ", '" & Replace(nuovoStato.descrizione, "'", "''")

        If nuovoStato.attivo = True Then

            ' The closing quote of descrizione is written here together with the attivo value, so
            ' both branches must keep the leading quote.
            richiesta = richiesta & "', 1"

        Else

            richiesta = richiesta & "', 0"

        End If

        'posizione

        richiesta = richiesta & ", 0"
        ' posizione is always written as 0, whatever the record holds; only ModificaStato stores
        ' the record's value.
        richiesta = richiesta & ", '" & Replace(nuovoStato.description, "'", "''")

        If nuovoStato.carica_capoturno = True Then

            ' As with descrizione, this branch also closes the quote opened for description.
            richiesta = richiesta & "', 1"

        Else

            richiesta = richiesta & "', 0"

        End If

        If nuovoStato.carica_operaio Then
            richiesta = richiesta & ", 1"
        Else
            richiesta = richiesta & ", 0"
        End If

        If nuovoStato.presente Then
            richiesta = richiesta & ", 1"
        Else
            richiesta = richiesta & ", 0"
        End If

        If nuovoStato.manutenzione Then
            richiesta = richiesta & ", 1"
        Else
            richiesta = richiesta & ", 0"
        End If

        If nuovoStato.sostituzioneCapoturno Then
            richiesta = richiesta & ", 1)"
        Else
            richiesta = richiesta & ", 0)"
        End If

        Try

            ' The Hashtables change only after the insert succeeds. On failure the exception is
            ' wrapped and the connection is not closed here.
            utility.EseguiSql(richiesta)

            'aggiorna la tabella hash
            If nuovoStato.attivo = True Then

                elencoStatiAttivi.Add(nuovoStato.id, nuovoStato)

            Else

                elencoStatiInattivi.Add(nuovoStato.id, nuovoStato)

            End If

        Catch ex As Exception

            Throw New Exception("Errore inserimento nuovo turno. " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' modifica un record presente già presente
    ''' </summary>
    Public Sub ModificaStato(ByVal tempStato As recordStatoPresenza)

        Dim richiesta As String

        'costruisce la query per il primo aggiornamento
        richiesta = "update stato_presenza set descrizione = '" & Replace(tempStato.descrizione, "'", "''")

        If tempStato.attivo Then

            richiesta = richiesta & "', attivo = 1"

        Else

            richiesta = richiesta & "', attivo = 0"

        End If

        ' Unlike the insert, the update writes the record's own posizione, so it is the only path
        ' that sets a non-zero value.
        richiesta = richiesta & ", posizione = " & tempStato.posizione

        richiesta = richiesta & ", description = '" & Replace(tempStato.description, "'", "''")

        If tempStato.carica_capoturno Then

            richiesta = richiesta & "', carica_capoturno = 1"

        Else

            richiesta = richiesta & "', carica_capoturno = 0"

        End If

        If tempStato.carica_operaio Then

            richiesta = richiesta & ", carica_operaio = 1"

        Else

            richiesta = richiesta & ", carica_operaio = 0"

        End If

        If tempStato.presente Then

            richiesta = richiesta & ", presente = 1"

        Else

            richiesta = richiesta & ", presente = 0"

        End If

        If tempStato.manutenzione Then

            richiesta = richiesta & ", manutenzione = 1"

        Else

            richiesta = richiesta & ", manutenzione = 0"

        End If

        If tempStato.sostituzioneCapoturno Then

            richiesta = richiesta & ", sostituzione_capoturno = 1"

        Else

            richiesta = richiesta & ", sostituzione_capoturno = 0"

        End If

        ' Only the row with this id_stato is changed; an unknown id updates nothing and raises no
        ' error from this code.
        richiesta = richiesta & " where id_stato = " & tempStato.id

        Try

            utility.EseguiSql(richiesta)

            'aggiorna la tabella hash
            If tempStato.attivo = True Then

                ' Assigning through Item adds or replaces the entry, and Remove ignores an absent
                ' key. So the same code serves an edit that keeps the state active and one that
                ' switches it from inactive to active; the Else branch mirrors this.
                elencoStatiAttivi.Item(tempStato.id) = tempStato
                elencoStatiInattivi.Remove(tempStato.id)

            Else

                elencoStatiInattivi.Item(tempStato.id) = tempStato
                elencoStatiAttivi.Remove(tempStato.id)

            End If

        Catch ex As Exception

            Throw New Exception("Errore modifica stato presenza. " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' disattiva uno stato
    ''' </summary>
    Public Sub DisattivaStato(ByVal tempStato As recordStatoPresenza)

        Dim richiesta As String

        richiesta = "update stato_presenza set attivo = 0 where id_stato = " & tempStato.id

        Try

            utility.EseguiSql(richiesta)

            'aggiorna la tabella hash

            elencoStatiAttivi.Remove(tempStato.id)
            ' Add throws if the id is already in the inactive table, after the UPDATE has run, so
            ' callers pass a state taken from the active table.
            elencoStatiInattivi.Add(tempStato.id, tempStato)

        Catch ex As Exception

            Throw New Exception("Errore disattivazione stato. " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' riattiva uno stato
    ''' </summary>
    Public Sub RiattivaStato(ByVal tempStato As recordStatoPresenza)

        Dim richiesta As String

        richiesta = "update stato_presenza set attivo = 1 where id_stato = " & tempStato.id

        Try

            ' The state is added to the active table before it is removed from the inactive one.
            ' If it is already active, Add throws and the inactive entry remains.
            utility.EseguiSql(richiesta)

            'aggiorna la tabella hash

            elencoStatiAttivi.Add(tempStato.id, tempStato)
            elencoStatiInattivi.Remove(tempStato.id)

        Catch ex As Exception

            Throw New Exception("Errore disattivazione stato. " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' carica tutti gli stati
    ''' </summary>
    Public Sub CaricaStati()

        Dim richiesta As String
        Dim lettore As SqlClient.SqlDataReader

        Dim tempStato As recordStatoPresenza

        ' Only the active table is cleared at this point. If this first query fails, the exception
        ' leaves the method and the inactive table keeps its previous contents.
        elencoStatiAttivi.Clear()
        richiesta = "select * from stato_presenza where attivo = 1"

        Try

            utility.ApriConnessione()

            lettore = utility.LeggiDati(richiesta)

            While lettore.Read

                tempStato.id = lettore.Item("id_stato")
                tempStato.descrizione = lettore.Item("descrizione")
                ' attivo is set from the WHERE filter rather than read from the column, since
                ' every row of this query has attivo = 1.
                tempStato.attivo = True
                tempStato.posizione = lettore.Item("posizione")
                tempStato.description = lettore.Item("description")

                tempStato.carica_capoturno = lettore.Item("carica_capoturno")
                tempStato.carica_operaio = lettore.Item("carica_operaio")
                tempStato.presente = lettore.Item("presente")
                tempStato.manutenzione = lettore.Item("manutenzione")
                tempStato.sostituzioneCapoturno = lettore.Item("sostituzione_capoturno")

                ' tempStato is reused across rows; adding it to the Hashtable boxes a copy, so
                ' later rows do not overwrite earlier entries.
                elencoStatiAttivi.Add(tempStato.id, tempStato)

            End While

            lettore.Close()
            utility.ChiudiConnessione()


        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento stati attivi. " & ex.Message)

        End Try

        ' The second phase opens its own connection and rebuilds the inactive table the same way,
        ' with attivo fixed to False.
        elencoStatiInattivi.Clear()
        richiesta = "select * from stato_presenza where attivo = 0"

        Try

            utility.ApriConnessione()

            lettore = utility.LeggiDati(richiesta)

            While lettore.Read

                tempStato.id = lettore.Item("id_stato")
                tempStato.descrizione = lettore.Item("descrizione")
                tempStato.attivo = False
                tempStato.posizione = lettore.Item("posizione")
                tempStato.description = lettore.Item("description")

                tempStato.carica_capoturno = lettore.Item("carica_capoturno")
                tempStato.carica_operaio = lettore.Item("carica_operaio")
                tempStato.presente = lettore.Item("presente")
                tempStato.manutenzione = lettore.Item("manutenzione")
                tempStato.sostituzioneCapoturno = lettore.Item("sostituzione_capoturno")

                elencoStatiInattivi.Add(tempStato.id, tempStato)

            End While

            lettore.Close()
            utility.ChiudiConnessione()


        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento stati inattivi. " & ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' ritorna la lista degli oggetti attivi
    ''' </summary>
    Public Function getStatiAttivi() As Hashtable

        ' Returns the field itself, so the caller sees later changes and can alter this object's
        ' state through it.
        Return elencoStatiAttivi

    End Function

    ''' <summary>
    ''' ritorna la lista degli oggetti disattivati
    ''' </summary>
    Public Function getStatiInattivi() As Hashtable

        Return elencoStatiInattivi

    End Function


End Class
