''' <summary>
''' Keeps workers from the operaio table in two in-memory Hashtables keyed by matricola, one for
''' active and one for inactive rows, and writes each change through to the database. CaricaOperai
''' fills both tables. InserisciOperaio, ModificaOperaio, DisabilitaOperaio and RiabilitaOperaio run
''' their SQL through utility.EseguiSql and adjust the tables only once it returns. The two
''' Get...Ordinati functions skip the tables and query the database directly for sorted lists.
''' </summary>
Public Class Operai

    ''' <summary>
    ''' Active workers keyed by matricola. Each value is a boxed copy of an operaio structure, so
    ''' editing a struct taken from it changes nothing here until it is stored back.
    ''' </summary>
    Private elencoOperaiAttivi As New Hashtable
    Private elencoOperaiInattivi As New Hashtable

    Structure operaio
        Public matricola As String
        Public cognome As String
        Public nome As String
        Public note As String
        Public capoturno As Boolean
        Public turno As Integer
        Public attivo As Boolean
        Public visibileCapiturno As Boolean

    End Structure

    ''' <summary>
    ''' Reads every worker with attivo = 1 straight from the database, sorted by surname then first
    ''' name. The cached tables are not used, and unlike GetOperaiAttiviOrdinati there is no filter
    ''' on visibile_capiturno.
    ''' </summary>
    Public Function GetOperaiAttiviIndennitaOrdinati() As List(Of operaio)
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader
        Dim tempOperaio As operaio

        Dim elencoOperai As New List(Of operaio)

        sql = "select * from operaio where attivo = 1 order by cognome, nome"

        Try
            utility.ApriConnessione()

            dr = utility.LeggiDati(sql)
            While dr.Read
                ' tempOperaio is a structure, so each Add stores a copy and reusing the variable
                ' across rows leaves earlier entries intact. A NULL column fails its conversion to
                ' the field type, and the Catch rethrows that error.
                tempOperaio.matricola = dr.Item("matricola")
                tempOperaio.cognome = dr.Item("cognome")
                tempOperaio.nome = dr.Item("nome")
                tempOperaio.note = dr.Item("nota")
                tempOperaio.capoturno = dr.Item("capoturno")
                tempOperaio.attivo = dr.Item("attivo")
                tempOperaio.turno = dr.Item("turno")
                tempOperaio.visibileCapiturno = dr.Item("visibile_capiturno")

                elencoOperai.Add(tempOperaio)
            End While

            dr.Close()
            utility.ChiudiConnessione()

            Return elencoOperai
        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento operai. " _
                                           & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Same shape as GetOperaiAttiviIndennitaOrdinati, narrowed to rows with visibile_capiturno =
    ''' 1, so an active worker with that flag at 0 is left out.
    ''' </summary>
    Public Function GetOperaiAttiviOrdinati() As List(Of operaio)
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader
        Dim tempOperaio As operaio

        Dim elencoOperai As New List(Of operaio)

        sql = "select * from operaio where attivo = 1 and visibile_capiturno = 1 order by cognome, nome"

        Try
            utility.ApriConnessione()

            dr = utility.LeggiDati(sql)
            While dr.Read
                tempOperaio.matricola = dr.Item("matricola")
                tempOperaio.cognome = dr.Item("cognome")
                tempOperaio.nome = dr.Item("nome")
                tempOperaio.note = dr.Item("nota")
                tempOperaio.capoturno = dr.Item("capoturno")
                tempOperaio.attivo = dr.Item("attivo")
                tempOperaio.turno = dr.Item("turno")
                tempOperaio.visibileCapiturno = dr.Item("visibile_capiturno")

                elencoOperai.Add(tempOperaio)
            End While

            dr.Close()
            utility.ChiudiConnessione()

            Return elencoOperai
        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento operai. " _
                                           & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds both tables with two separate queries, active rows first. Both tables are cleared
    ''' up front. If the first query fails, the active table is partly filled and the inactive one
    ''' is empty; if the second fails, only the inactive table is partial.
    ''' </summary>
    Public Sub CaricaOperai()
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader
        Dim tempOperaio As operaio

        elencoOperaiAttivi.Clear()
        elencoOperaiInattivi.Clear()

        sql = "select * from operaio where attivo = 1"

        Try
            utility.ApriConnessione()

            dr = utility.LeggiDati(sql)
            While dr.Read
                tempOperaio.matricola = dr.Item("matricola")
                tempOperaio.cognome = dr.Item("cognome")
                tempOperaio.nome = dr.Item("nome")
                tempOperaio.note = dr.Item("nota")
                tempOperaio.capoturno = dr.Item("capoturno")
                tempOperaio.attivo = dr.Item("attivo")
                tempOperaio.turno = dr.Item("turno")
                tempOperaio.visibileCapiturno = dr.Item("visibile_capiturno")

                ' Hashtable.Add throws on a duplicate key, so two rows sharing a matricola abort
                ' the load through the Catch.
                elencoOperaiAttivi.Add(tempOperaio.matricola, tempOperaio)
            End While

            dr.Close()
            utility.ChiudiConnessione()

        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento operai attivi. " _
                                           & ex.Message)
        End Try

        sql = "select * from operaio where attivo = 0"

        Try
            utility.ApriConnessione()

            dr = utility.LeggiDati(sql)
            While dr.Read
                tempOperaio.matricola = dr.Item("matricola")
                tempOperaio.cognome = dr.Item("cognome")
                tempOperaio.nome = dr.Item("nome")
                tempOperaio.note = dr.Item("nota")
                tempOperaio.capoturno = dr.Item("capoturno")
                tempOperaio.attivo = dr.Item("attivo")
                tempOperaio.turno = dr.Item("turno")
                tempOperaio.visibileCapiturno = dr.Item("visibile_capiturno")

                elencoOperaiInattivi.Add(tempOperaio.matricola, tempOperaio)
            End While

            dr.Close()
            utility.ChiudiConnessione()
        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento operai inattivi. " _
                               & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the live Hashtable, not a copy, so callers see later moves and any change they make
    ''' alters the cache.
    ''' </summary>
    Public Function getOperaiAttivi() As Hashtable
        Return elencoOperaiAttivi
    End Function

    Public Function getOperaiInattivi() As Hashtable
        Return elencoOperaiInattivi
    End Function

    ''' <summary>
    ''' Returns one more than the highest id in operaio. Since max(id) is NULL on an empty table,
    ''' the result then stays at 1; for example, ids 4 and 9 give 10.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim sql As String = ""
        Dim dr As SqlClient.SqlDataReader
        Dim maxId As Integer = 1
        sql = "select max(id) from operaio"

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
    ''' The insert has no column list, so values bind positionally as matricola, cognome, nome,
    ''' nota, capoturno, turno, attivo, visibile_capiturno. Single quotes in text are doubled so an
    ''' apostrophe stays inside its literal, and booleans become 1 or 0.
    ''' </summary>
    Public Sub InserisciOperaio(ByVal nuovoOperaio As operaio)
        Dim sql As String

        sql = "insert into operaio values ('" & Replace(nuovoOperaio.matricola, "'", "''")
        sql += "', '" & Replace(nuovoOperaio.cognome, "'", "''")
        sql += "', '" & Replace(nuovoOperaio.nome, "'", "''")
        ' note uses the String instance method, not the Replace function, so a note of Nothing
        ' raises here, before the Try, without the wrapper message.
        sql += "', '" & nuovoOperaio.note.Replace("'", "''")
        If nuovoOperaio.capoturno = True Then
            sql += "', 1" 'capoturno
        Else
            sql += "', 0"
        End If

        ' Worked tail: capoturno True, turno 2, attivo True and visibileCapiturno False give "',
        ' 1, 2, 1, 0)".
        sql += ", " & nuovoOperaio.turno

        If nuovoOperaio.attivo = True Then      'attivo
            sql += ", 1"
        Else
            sql += ", 0"
        End If

        If nuovoOperaio.visibileCapiturno Then
            sql += ", 1)"
        Else
            sql += ", 0)"
        End If

        Try

            utility.EseguiSql(sql)

            'aggiorno elenchi in memoria

            If nuovoOperaio.attivo Then
                ' Hashtable.Add throws if the matricola is already in that table, and the Catch
                ' reports it as an insert error.
                elencoOperaiAttivi.Add(nuovoOperaio.matricola, nuovoOperaio)
            Else
                elencoOperaiInattivi.Add(nuovoOperaio.matricola, nuovoOperaio)
            End If

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento nuovo operaio. " _
                                & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Updates every column except matricola, which is the key in the where clause and so cannot be
    ''' changed here.
    ''' </summary>
    Public Sub ModificaOperaio(ByVal tempOperaio As operaio)
        Dim sql As String

        sql = "update operaio set cognome = '" & Replace(tempOperaio.cognome, "'", "''")
        sql += "', nome = '" & Replace(tempOperaio.nome, "'", "''")
        sql += "', nota = '" & tempOperaio.note.Replace("'", "''")
        sql += "', capoturno = "
        If tempOperaio.capoturno Then
            sql += "1"
        Else
            sql += "0"
        End If
        sql += ", turno = " & tempOperaio.turno
        sql += ", attivo = "
        If tempOperaio.attivo Then
            sql += "1"
        Else
            sql += "0"
        End If
        sql += ", visibile_capiturno = "
        If tempOperaio.visibileCapiturno Then
            sql += "1"
        Else
            sql += "0"
        End If

        sql += " where matricola = '" & Replace(tempOperaio.matricola, "'", "''") & "'"

        Try
            utility.EseguiSql(sql)

            'aggiorno elenchi in memoria

            If tempOperaio.attivo Then
                ' The Item setter adds or replaces, and Remove ignores a missing key. As a result
                ' the worker ends up in exactly the table matching attivo, whichever table held it
                ' before.
                elencoOperaiAttivi.Item(tempOperaio.matricola) = tempOperaio
                elencoOperaiInattivi.Remove(tempOperaio.matricola)
            Else
                elencoOperaiInattivi.Item(tempOperaio.matricola) = tempOperaio
                elencoOperaiAttivi.Remove(tempOperaio.matricola)
            End If

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica dati operaio. " _
                                & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets attivo = 0 by matricola, then moves the entry to the inactive table. Add throws if the
    ''' matricola is already there, and the error surfaces as a disable error.
    ''' </summary>
    Public Sub DisabilitaOperaio(ByVal tempOperaio As operaio)
        Dim sql As String

        sql = "update operaio set attivo = " _
            & "0 where matricola = '" & Replace(tempOperaio.matricola, "'", "''") _
            & "'"

        Try
            utility.EseguiSql(sql)

            elencoOperaiAttivi.Remove(tempOperaio.matricola)
            elencoOperaiInattivi.Add(tempOperaio.matricola, tempOperaio)

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore disabilitazione operaio. " _
                                & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of DisabilitaOperaio. Here Add into the active table throws if the matricola is
    ''' already active.
    ''' </summary>
    Public Sub RiabilitaOperaio(ByVal tempOperaio As operaio)
        Dim sql As String

        sql = "update operaio set attivo = " _
            & "1 where matricola = '" & Replace(tempOperaio.matricola, "'", "''") _
            & "'"

        Try
            utility.EseguiSql(sql)

            elencoOperaiAttivi.Add(tempOperaio.matricola, tempOperaio)
            elencoOperaiInattivi.Remove(tempOperaio.matricola)

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore riabilitazione operaio. " _
                                & ex.Message)
        End Try
    End Sub

End Class
