''' <summary>
''' Keeps an in-memory copy of the sistemi_officina table in two Hashtables keyed by id: one for
''' active rows and one for inactive rows. CaricaSistemi rebuilds both from the database, and the
''' getters return a full picture only after it has run. The insert, edit, disable and re-enable
''' methods run their SQL through utility.EseguiSql first, then move or replace the record in the
''' matching table only if no exception was raised. getMaxId gives the next free id, which the
''' caller puts into the record before passing it to InserisciSistema.
''' </summary>
Public Class SistemiOfficina

    ''' <summary>
    ''' One row of sistemi_officina. The Hashtables hold boxed copies of it, so changing a record
    ''' taken from a table does not change the stored one until the record is passed back to
    ''' ModificaSistema.
    ''' </summary>
    Public Structure recordSistemaOfficina

        Dim id As Integer
        Dim descrizione As String
        Dim attivo As Boolean

    End Structure

    ''' <summary>
    ''' Records whose attivo is True, keyed by id; elencoSistemiInattivi holds those whose attivo is
    ''' False.
    ''' </summary>
    Dim elencoSistemiAttivi As New Hashtable
    Dim elencoSistemiInattivi As New Hashtable


    ''' <summary>
    ''' Returns one more than the highest id, e.g. 8 when the largest id is 7. On an empty table
    ''' max(id) yields NULL, so the IsDBNull check keeps the default of 1.
    ''' </summary>
    Public Function getMaxId() As Integer

        Dim richiesta As String
        Dim lettore As SqlClient.SqlDataReader
        Dim id As Integer = 1

        richiesta = "select max(id) from sistemi_officina"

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
    ''' Restituisce la tabella hash contenente solo gli elementi attivi
    ''' </summary>
    Public Function getSistemiAttivi() As Hashtable

        ' Returns the field itself rather than a copy, so the caller sees later loads and edits,
        ' and any change the caller makes alters this object's state.
        Return elencoSistemiAttivi

    End Function

    ''' <summary>
    ''' Restituisce la tabella hash contenente solo gli elementi NON attivi
    ''' </summary>
    Public Function getSistemiInattivi() As Hashtable

        Return elencoSistemiInattivi

    End Function

    ''' <summary>
    ''' Carica tutti gli oggetti quindi attivi e non
    ''' </summary>
    Public Sub CaricaSistemi()

        Dim tempSistema As recordSistemaOfficina
        Dim richiesta As String
        Dim lettore As SqlClient.SqlDataReader

        ' Both tables are emptied first so that rows deleted from the database do not linger; if
        ' the query then fails, they stay empty or partly filled.
        elencoSistemiAttivi.Clear()
        elencoSistemiInattivi.Clear()

        richiesta = "select * from sistemi_officina"

        Try

            utility.ApriConnessione()

            lettore = utility.LeggiDati(richiesta)

            While lettore.Read

                tempSistema = New recordSistemaOfficina

                tempSistema.id = lettore.Item("id")
                tempSistema.descrizione = lettore.Item("descrizione")
                tempSistema.attivo = lettore.Item("attivo")

                If tempSistema.attivo = True Then
                    elencoSistemiAttivi.Add(tempSistema.id, tempSistema)
                Else
                    elencoSistemiInattivi.Add(tempSistema.id, tempSistema)
                End If

            End While

            lettore.Close()
            utility.ChiudiConnessione()

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento sistemi officina. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' inserisce un nuovo elemento
    ''' </summary>
    Public Sub InserisciSistema(ByVal nuovoSistema As recordSistemaOfficina)

        Dim istruzione As String

        ' The insert has no column list, so the values must follow the table's column order: id,
        ' descrizione, attivo. Quotes are doubled, so dell'acqua becomes the literal
        ' 'dell''acqua'.
        istruzione = "insert into sistemi_officina values(" & nuovoSistema.id
        istruzione = istruzione & ", '" & Replace(nuovoSistema.descrizione, "'", "''")

        If nuovoSistema.attivo = True Then

            istruzione = istruzione & "', 1)"

        Else

            istruzione = istruzione & "', 0)"

        End If

        Try

            ' The Hashtable changes only after the statement runs without an exception, so a
            ' failed insert leaves memory as it was.
            utility.EseguiSql(istruzione)

            If nuovoSistema.attivo = True Then
                elencoSistemiAttivi.Add(nuovoSistema.id, nuovoSistema)
            Else
                elencoSistemiInattivi.Add(nuovoSistema.id, nuovoSistema)
            End If

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento nuovo sistema officina. " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Modifica i dati del record passato come parametro
    ''' </summary>
    Public Sub ModificaSistema(ByVal tempSistema As recordSistemaOfficina)

        Dim istruzione As String

        'costruisce la query per il primo aggiornamento
        istruzione = "update sistemi_officina set descrizione = '" & Replace(tempSistema.descrizione, "'", "''")

        If tempSistema.attivo = True Then

            istruzione = istruzione & "', attivo = 1"

        Else

            istruzione = istruzione & "', attivo = 0"

        End If

        istruzione = istruzione & " where id = " & tempSistema.id

        Try

            utility.EseguiSql(istruzione)

            'aggiorna la tabella hash
            If tempSistema.attivo = True Then
                ' Remove ignores an absent id, and assigning through Item adds or replaces an
                ' entry. This branch therefore covers both an edit that keeps the record active
                ' and one that moves it from inactive to active; the Else branch does the reverse.
                elencoSistemiInattivi.Remove(tempSistema.id)
                elencoSistemiAttivi.Item(tempSistema.id) = tempSistema
            Else
                elencoSistemiAttivi.Remove(tempSistema.id)
                elencoSistemiInattivi.Item(tempSistema.id) = tempSistema
            End If

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica sistema officina. " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Disabilita il record passato come argomento
    ''' </summary>
    Public Sub DisabilitaSistema(ByVal tempSistema As recordSistemaOfficina)

        Dim istruzione As String

        'costruisce la query per il primo aggiornamento
        istruzione = "update sistemi_officina set attivo = 0 where id = " & tempSistema.id

        Try

            utility.EseguiSql(istruzione)

            'aggiorna la tabella hash
            elencoSistemiAttivi.Remove(tempSistema.id)
            ' Add throws on an id already in the inactive table, so the record is expected to be
            ' active. That exception is wrapped below after the UPDATE has already run.
            elencoSistemiInattivi.Add(tempSistema.id, tempSistema)

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore disabilitazione sistema officina. " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Riabilita il record passato come parametro
    ''' </summary>
    Public Sub RiabilitaSistema(ByVal tempSistema As recordSistemaOfficina)

        Dim istruzione As String

        'costruisce la query per il primo aggiornamento
        istruzione = "update sistemi_officina set attivo = 1 where id = " & tempSistema.id

        Try

            ' After the UPDATE, the record is added to the active table and then removed from the
            ' inactive one. If the id is already active, Add throws and the Remove is skipped.
            utility.EseguiSql(istruzione)

            'aggiorna la tabella hash
            elencoSistemiAttivi.Add(tempSistema.id, tempSistema)
            elencoSistemiInattivi.Remove(tempSistema.id)

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore riabilitazione sistema officina. " & ex.Message)

        End Try

    End Sub


End Class
