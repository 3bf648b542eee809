' Keeps an in-memory copy of the turno table in two Hashtables keyed by id, one for active rows
' and one for inactive rows. Each change is written to the database before it is copied into these
' tables. CaricaTurni must run first to fill both tables. The insert, update, disable and
' reactivate methods then move entries between the tables, so each id is listed in the table that
' matches its attivo flag. getMaxId computes the next id, and every failure is rethrown with an
' Italian prefix on the message.
Option Explicit On

Public Class Turni
    ''' <summary>
    ''' Mirrors one row of turno. Because it is a Structure, it is copied on assignment, when passed
    ''' ByVal and when stored in a Hashtable, so editing a copy never reaches a cached entry.
    ''' </summary>
    Structure turno
        Dim id As Integer
        Dim nome As String
        Dim attivo As Boolean
        Dim visibileCapiturno As Boolean
        Dim visibileCapiturnoAssenzeIndennita As Boolean
        Dim rettificaDati As Boolean
    End Structure
    ''' <summary>
    ''' Both tables map the integer id to a boxed turno copy, and they stay empty until CaricaTurni
    ''' runs.
    ''' </summary>
    Dim elencoTurniAttivi As New Hashtable
    Dim elencoTurniInattivi As New Hashtable

    ''' <summary>
    ''' Returns one more than the largest id in turno, so a max of 7 gives 8. On an empty table
    ''' max(id) is NULL, the IsDBNull test fails and the default of 1 is returned.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim sql As String
        Dim rdr As SqlClient.SqlDataReader
        Dim returnValue As Integer = 1
        sql = "select max(id) from turno"
        Try
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            If rdr.Read() And (Not IsDBNull(rdr(0))) Then
                returnValue = rdr(0) + 1
            End If
            rdr.Close()
            utility.ChiudiConnessione()
            Return returnValue
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds both caches from scratch. They are cleared first so rows deleted or moved in the
    ''' database do not linger, then filled by two separate queries on attivo = 1 and attivo = 0. If
    ''' the first query throws, the second never runs and the inactive table stays empty.
    ''' </summary>
    Public Sub CaricaTurni()
        Dim sql As String
        Dim rdr As SqlClient.SqlDataReader
        Dim tempTurno As turno

        elencoTurniAttivi.Clear()
        elencoTurniInattivi.Clear()

        'carica i turni attivi
        sql = "select * from turno where attivo = 1"
        Try
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            Do While rdr.Read()
                tempTurno.id = rdr("id")
                tempTurno.nome = rdr("nome")
                tempTurno.attivo = rdr("attivo")
                tempTurno.visibileCapiturno = rdr("visibile_capiturno")
                tempTurno.visibileCapiturnoAssenzeIndennita = rdr("visibile_capiturno_assenze_indennita")
                tempTurno.rettificaDati = rdr("rettifica_dati")
                ' tempTurno is reused on every iteration, but Add stores a copy of the structure,
                ' so later rows do not overwrite earlier entries. A duplicate id would make Add
                ' throw, and that surfaces as the wrapped error.
                elencoTurniAttivi.Add(tempTurno.id, tempTurno)
            Loop
            rdr.Close()
            utility.ChiudiConnessione()
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento turni. " & ex.Message)
        End Try

        'carica i turni disattivati
        sql = "select * from turno where attivo = 0"
        Try
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            Do While rdr.Read()
                tempTurno.id = rdr("id")
                tempTurno.nome = rdr("nome")
                tempTurno.attivo = rdr("attivo")
                tempTurno.visibileCapiturno = rdr("visibile_capiturno")
                tempTurno.visibileCapiturnoAssenzeIndennita = rdr("visibile_capiturno_assenze_indennita")
                tempTurno.rettificaDati = rdr("rettifica_dati")
                elencoTurniInattivi.Add(tempTurno.id, tempTurno)
            Loop
            rdr.Close()
            utility.ChiudiConnessione()
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento turni. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the live Hashtable itself, not a copy. Callers therefore see every later change made
    ''' by this class, and any change they make alters the cache.
    ''' </summary>
    Public Function getTurniAttivi() As Hashtable
        Return elencoTurniAttivi
    End Function
    Public Function getTurniInattivi() As Hashtable
        Return elencoTurniInattivi
    End Function

    ''' <summary>
    ''' Builds the insert by concatenation in the order of the column list: id, then nome with
    ''' single quotes doubled (Turno d'estate becomes 'Turno d''estate'), then the four flags
    ''' written as 1 or 0. The closing quote of nome is emitted together with the attivo value.
    ''' </summary>
    Public Sub InserisciTurno(ByVal nuovoTurno As turno)
        Dim sql As String
        sql = "insert into turno (id, nome, attivo, visibile_capiturno, visibile_capiturno_assenze_indennita, rettifica_dati) "
        sql = sql & "values (" & nuovoTurno.id
        sql = sql & ", '" & Replace(nuovoTurno.nome, "'", "''")
        If nuovoTurno.attivo Then
            sql = sql & "', 1"
        Else
            sql = sql & "', 0"
        End If
        If nuovoTurno.visibileCapiturno Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If nuovoTurno.visibileCapiturnoAssenzeIndennita Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If nuovoTurno.rettificaDati Then
            sql = sql & ", 1)"
        Else
            sql = sql & ", 0)"
        End If

        ' The cache is updated only after EseguiSql returns, so a failed insert leaves both tables
        ' unchanged. Add throws if the id is already cached, and by then the row has already been
        ' written.
        Try
            utility.EseguiSql(sql)
            If nuovoTurno.attivo Then
                elencoTurniAttivi.Add(nuovoTurno.id, nuovoTurno)
            Else
                elencoTurniInattivi.Add(nuovoTurno.id, nuovoTurno)
            End If
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento turno. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites every column except id, so the whole turno must be filled in, not only the fields
    ''' that changed.
    ''' </summary>
    Public Sub ModificaTurno(ByVal tempTurno As turno)
        Dim sql As String
        sql = "update turno set nome = '" & Replace(tempTurno.nome, "'", "''")
        sql = sql & "', attivo = "
        If tempTurno.attivo Then
            sql = sql & " 1"
        Else
            sql = sql & " 0"
        End If
        If tempTurno.visibileCapiturnoAssenzeIndennita Then
            sql = sql & ", visibile_capiturno_assenze_indennita = 1"
        Else
            sql = sql & ", visibile_capiturno_assenze_indennita = 0"
        End If
        If tempTurno.visibileCapiturno Then
            sql = sql & ", visibile_capiturno = 1"
        Else
            sql = sql & ", visibile_capiturno = 0"
        End If
        If tempTurno.rettificaDati Then
            sql = sql & ", rettifica_dati = 1"
        Else
            sql = sql & ", rettifica_dati = 0"
        End If
        sql = sql & " where id = " & tempTurno.id

        Try
            utility.EseguiSql(sql)
            ' Assigning through the indexer adds or replaces the entry, and Remove ignores a
            ' missing key, so this works whether or not attivo changed. For example, an active
            ' turno saved with attivo False moves to the inactive table.
            If tempTurno.attivo Then
                elencoTurniAttivi(tempTurno.id) = tempTurno
                elencoTurniInattivi.Remove(tempTurno.id)
            Else
                elencoTurniInattivi(tempTurno.id) = tempTurno
                elencoTurniAttivi.Remove(tempTurno.id)
            End If
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica turno. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only the attivo column changes in the database; the other fields of tempTurno are cached
    ''' exactly as passed.
    ''' </summary>
    Public Sub DisabilitaTurno(ByVal tempTurno As turno)
        Dim sql As String
        sql = "update turno set attivo = 0 where id = " & tempTurno.id

        Try
            utility.EseguiSql(sql)
            ' tempTurno is a ByVal copy, so the caller's structure keeps its old attivo value and
            ' only the cached copy shows False.
            tempTurno.attivo = False
            ' Add throws if the id is already in the inactive table, so the turno is expected to
            ' be listed as active beforehand.
            elencoTurniInattivi.Add(tempTurno.id, tempTurno)
            elencoTurniAttivi.Remove(tempTurno.id)
        Catch ex As Exception
            Throw New Exception("Errore disattivazione turno. " & ex.Message)
        End Try
    End Sub
    Public Sub RiattivaTurno(ByVal tempTurno As turno)
        Dim sql As String
        sql = "update turno set attivo = 1 where id = " & tempTurno.id

        Try
            utility.EseguiSql(sql)
            ' As in DisabilitaTurno, the new attivo value lives only in the local copy and the
            ' cache. Add needs the id to be absent from the active table.
            tempTurno.attivo = True
            elencoTurniAttivi.Add(tempTurno.id, tempTurno)
            elencoTurniInattivi.Remove(tempTurno.id)
        Catch ex As Exception
            Throw New Exception("Errore riattivazione turno. " & ex.Message)
        End Try
    End Sub
End Class
