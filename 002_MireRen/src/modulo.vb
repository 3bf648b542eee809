' Two classes keep in-memory copies of two database lookup tables, subledger and
' tipi_interventi_officina, each split into an active and an inactive Hashtable keyed by id
' according to the row's attivo flag. A load method clears both tables and refills them from a
' select. The insert, edit, disable and re-enable methods first run their SQL through
' mdlVariabili.utility and touch the cache only if that call returns, so a failed statement leaves
' the cache unchanged. getMaxId supplies the next id for a new record. On error each method calls
' ChiudiConnessione and rethrows a new Exception whose message carries the original text.
Imports LinqDataAccess
Imports System.Linq

#Region "SUBLEDGER"

Public Class Subledger
    ''' <summary>
    ''' Holds the rows whose attivo flag is set, keyed by id; the getters hand out this same
    ''' instance, so callers see every later change.
    ''' </summary>
    Private elencoSubledgerAttivi As Collections.Hashtable
    Private elencoSubledgerInattivi As Collections.Hashtable
    Public Structure elementoSubledger
        Dim id As Integer
        Dim subledger As String
        Dim descrizione As String
        Dim attivo As Boolean
    End Structure

    Public Sub New()
        elencoSubledgerAttivi = New Collections.Hashtable()
        elencoSubledgerInattivi = New Collections.Hashtable()
    End Sub

    ''' <summary>
    ''' Clears both tables before reading, so a reload replaces the cache instead of merging into
    ''' it. Because elementoSubledger is a structure, each Add stores a copy, and reusing
    ''' tempSubledger across rows is harmless.
    ''' </summary>
    Public Sub CaricaSubledger()
        Dim SQL As String
        Dim TempDR As SqlClient.SqlDataReader
        Dim tempSubledger As elementoSubledger

        elencoSubledgerAttivi.Clear()
        elencoSubledgerInattivi.Clear()

        SQL = "select * from subledger"

        Try
            mdlVariabili.utility.ApriConnessione()

            TempDR = mdlVariabili.utility.LeggiDati(SQL)

            While TempDR.Read
                ' Each column is converted implicitly from Object; a NULL value fails the
                ' conversion and ends in the Catch, as does a duplicate id, since Hashtable.Add
                ' throws on an existing key.
                tempSubledger.id = TempDR("id")
                tempSubledger.subledger = TempDR("subledger")
                tempSubledger.descrizione = TempDR("descrizione")
                tempSubledger.attivo = TempDR("attivo")

                If tempSubledger.attivo Then
                    elencoSubledgerAttivi.Add(tempSubledger.id, tempSubledger)
                Else
                    elencoSubledgerInattivi.Add(tempSubledger.id, tempSubledger)
                End If


            End While


            TempDR.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            ' Only the original message survives as text; the original exception is not attached
            ' as InnerException.
            Throw New Exception("Errore caricamento dati. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns max(id) + 1 for the caller to use as the id of a new row, for example 8 when the ids
    ''' are 1, 2 and 7.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim TempMaxRitorno As Integer = 1
        Dim SQL As String
        Dim TempDr As SqlClient.SqlDataReader

        SQL = "select max(id) from subledger"

        Try
            mdlVariabili.utility.ApriConnessione()
            TempDr = mdlVariabili.utility.LeggiDati(SQL)

            ' max() over an empty table still returns one row, holding NULL, so the IsDBNull test
            ' is what leaves the default of 1 in place.
            If TempDr.Read And Not IsDBNull(TempDr(0)) Then
                TempMaxRitorno = TempDr(0) + 1
            End If

            TempDr.Close()
            mdlVariabili.utility.ChiudiConnessione()

            Return TempMaxRitorno

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try

    End Function

    Public Function getElencoSubledgerAttivi() As Collections.Hashtable
        Return elencoSubledgerAttivi
    End Function

    Public Function getElencoSubledgerInattivi() As Collections.Hashtable
        Return elencoSubledgerInattivi
    End Function

    ''' <summary>
    ''' Builds the insert by concatenation, doubling single quotes so a value such as O'Neil is sent
    ''' as 'O''Neil'. The id comes from the caller, typically from getMaxId.
    ''' </summary>
    Public Sub InserisciSubledger(ByVal nuovoSubledger As elementoSubledger)
        Dim SQL As String

        SQL = "insert into subledger (id, subledger, descrizione, attivo) "
        SQL = SQL & "values (" & nuovoSubledger.id
        SQL = SQL & ", '" & Replace(nuovoSubledger.subledger, "'", "''")
        SQL = SQL & "', '" & Replace(nuovoSubledger.descrizione, "'", "''")
        If nuovoSubledger.attivo Then
            SQL = SQL & "', 1)"
        Else
            SQL = SQL & "', 0)"
        End If

        Try
            mdlVariabili.utility.EseguiSql(SQL)

            ' Both branches use Add, which throws ArgumentException if the id is already in that
            ' table; the exception is then rethrown through the Catch.
            If nuovoSubledger.attivo Then
                elencoSubledgerAttivi.Add(nuovoSubledger.id, nuovoSubledger)
            Else
                elencoSubledgerInattivi.Add(nuovoSubledger.id, nuovoSubledger)
            End If
        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento nuovo subledger " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The update writes only subledger and descrizione, so the attivo column and the entry's table
    ''' stay as they were.
    ''' </summary>
    Public Sub ModificaSubledger(ByVal tempSubledger As elementoSubledger)
        Dim SQL As String

        SQL = "update subledger set subledger = '" & Replace(tempSubledger.subledger, "'", "''")
        SQL = SQL & "', descrizione = '" & Replace(tempSubledger.descrizione, "'", "''")
        SQL = SQL & "' where id = " & tempSubledger.id

        Try
            mdlVariabili.utility.EseguiSql(SQL)

            ' An id found among the inactive rows is replaced in place. Otherwise Remove, which
            ' does nothing for a missing key, followed by Add puts the entry among the active
            ' rows, even if it was in neither table.
            If elencoSubledgerInattivi.ContainsKey(tempSubledger.id) Then
                elencoSubledgerInattivi(tempSubledger.id) = tempSubledger
            Else
                elencoSubledgerAttivi.Remove(tempSubledger.id)
                elencoSubledgerAttivi.Add(tempSubledger.id, tempSubledger)
            End If

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore modifica subledger " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Performs a soft delete: the row stays in the database with attivo = 0 and moves to the
    ''' inactive table. The structure is stored as passed, so its own attivo field is not changed.
    ''' </summary>
    Public Sub EliminaSubledger(ByVal tempSubledger As elementoSubledger)
        Dim SQL As String

        SQL = "update subledger set attivo = 0 where id = " & tempSubledger.id

        Try
            mdlVariabili.utility.EseguiSql(SQL)

            elencoSubledgerAttivi.Remove(tempSubledger.id)
            elencoSubledgerInattivi.Add(tempSubledger.id, tempSubledger)

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore eliminazione subledger " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses EliminaSubledger. Add throws if the id is already among the active rows, after the
    ''' database update has already run.
    ''' </summary>
    Public Sub RiattivaSubledger(ByVal tempSubledger As elementoSubledger)
        Dim SQL As String

        SQL = "update subledger set attivo = 1 where id = " & tempSubledger.id

        Try
            mdlVariabili.utility.EseguiSql(SQL)

            elencoSubledgerInattivi.Remove(tempSubledger.id)
            elencoSubledgerAttivi.Add(tempSubledger.id, tempSubledger)

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore riattivazione subledger " & ex.Message)
        End Try


    End Sub

End Class

#End Region

#Region "TIPI INTERVENTI OFFICINA"
''' <summary>
''' Applies the same active/inactive caching pattern to the tipi_interventi_officina table, whose
''' rows have only a description and a flag.
''' </summary>
Public Class TipiInterventiOfficina
    Private elencoTipiInterventiAttivi As Collections.Hashtable
    Private elencoTipiInterventiInattivi As Collections.Hashtable

    Public Structure recordTipoIntervento
        Dim id As Integer
        Dim descrizione As String
        Dim attivo As Boolean
    End Structure


    Public Sub New()
        elencoTipiInterventiAttivi = New Collections.Hashtable()
        elencoTipiInterventiInattivi = New Collections.Hashtable()
    End Sub

    ''' <summary>
    ''' Same rule as in Subledger: max(id) + 1, or 1 when the table is empty or holds only NULL ids.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim TempMaxRit As Integer = 1
        Dim Q As String
        Dim DR As SqlClient.SqlDataReader

        Q = "select max(id) from tipi_interventi_officina"

        Try
            mdlVariabili.utility.ApriConnessione()
            DR = mdlVariabili.utility.LeggiDati(Q)

            If DR.Read And Not IsDBNull(DR(0)) Then
                TempMaxRit = DR(0) + 1
            End If

            DR.Close()
            mdlVariabili.utility.ChiudiConnessione()

            Return TempMaxRit

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try
    End Function

    Public Function getTipiAttivi() As Collections.Hashtable
        Return elencoTipiInterventiAttivi
    End Function

    Public Function getTipiInattivi() As Collections.Hashtable
        Return elencoTipiInterventiInattivi
    End Function

    Public Sub CaricaTipiInterventi()
        elencoTipiInterventiAttivi.Clear()
        elencoTipiInterventiInattivi.Clear()

        Dim SQL As String
        Dim DR As SqlClient.SqlDataReader

        ' The order by descrizione is lost once rows go into a Hashtable, because enumerating it
        ' does not follow insertion order.
        SQL = "select * from tipi_interventi_officina order by descrizione"

        Try
            mdlVariabili.utility.ApriConnessione()
            DR = mdlVariabili.utility.LeggiDati(SQL)

            While DR.Read
                Dim tempRecord As New recordTipoIntervento
                tempRecord = New recordTipoIntervento
                tempRecord.id = DR("id")
                tempRecord.descrizione = DR("descrizione")
                tempRecord.attivo = DR("attivo")

                If tempRecord.attivo Then
                    elencoTipiInterventiAttivi.Add(tempRecord.id, tempRecord)
                Else
                    elencoTipiInterventiInattivi.Add(tempRecord.id, tempRecord)
                End If

            End While

            DR.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento sistemi officina. " & ex.Message)
        End Try

    End Sub

    Public Sub InserisciTipo(ByVal nuovoTipo As recordTipoIntervento)
        Dim SQL As String

        ' Without a column list, the values must match the table's column order: id, descrizione,
        ' attivo.
        SQL = "insert into tipi_interventi_officina values(" & nuovoTipo.id
        SQL = SQL & ", '" & Replace(nuovoTipo.descrizione, "'", "''")

        If nuovoTipo.attivo Then
            SQL = SQL & "', 1)"
        Else
            SQL = SQL & "', 0)"
        End If

        Try
            mdlVariabili.utility.EseguiSql(SQL)

            If nuovoTipo.attivo Then
                elencoTipiInterventiAttivi.Add(nuovoTipo.id, nuovoTipo)
            Else
                elencoTipiInterventiInattivi.Add(nuovoTipo.id, nuovoTipo)
            End If

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento nuovo sistema officina. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike ModificaSubledger, this method also writes attivo, and the cache follows the new
    ''' flag.
    ''' </summary>
    Public Sub ModificaTipo(ByVal tempTipo As recordTipoIntervento)
        Dim SQL As String

        SQL = "update tipi_interventi_officina set descrizione = '" & Replace(tempTipo.descrizione, "'", "''")
        If tempTipo.attivo Then
            SQL = SQL & "', attivo = 1"
        Else
            SQL = SQL & "', attivo = 0"
        End If

        SQL = SQL & " where id = " & tempTipo.id

        Try
            mdlVariabili.utility.EseguiSql(SQL)

            ' The indexer assignment adds or replaces, so no duplicate-key error can occur here.
            ' Remove on the other table clears any stale copy, leaving the id in only one table.
            If tempTipo.attivo Then
                elencoTipiInterventiInattivi.Remove(tempTipo.id)
                elencoTipiInterventiAttivi(tempTipo.id) = tempTipo
            Else
                elencoTipiInterventiAttivi.Remove(tempTipo.id)
                elencoTipiInterventiInattivi(tempTipo.id) = tempTipo
            End If

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore modifica sistema officina. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets attivo = 0 in the database and moves the entry to the inactive table; Add throws if the
    ''' id is already among the inactive rows.
    ''' </summary>
    Public Sub DisabilitaTipo(ByVal tempTipo As recordTipoIntervento)
        Dim SQL As String

        SQL = "update tipi_interventi_officina set attivo = 0 where id = " & tempTipo.id

        Try
            mdlVariabili.utility.EseguiSql(SQL)

            elencoTipiInterventiAttivi.Remove(tempTipo.id)
            elencoTipiInterventiInattivi.Add(tempTipo.id, tempTipo)

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore disabilitazione sistema officina. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The Add to the active table runs before the Remove. If Add throws because the id is already
    ''' active, the inactive copy also stays in place.
    ''' </summary>
    Public Sub RiabilitaTipo(ByVal tempTipo As recordTipoIntervento)
        Dim SQL As String

        SQL = "update tipi_interventi_officina set attivo = 1 where id = " & tempTipo.id

        Try
            mdlVariabili.utility.EseguiSql(SQL)
            elencoTipiInterventiAttivi.Add(tempTipo.id, tempTipo)
            elencoTipiInterventiInattivi.Remove(tempTipo.id)
        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore riabilitazione sistema officina. " & ex.Message)
        End Try

    End Sub


End Class
#End Region
