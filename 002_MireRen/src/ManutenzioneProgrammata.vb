' Keeps an in-memory copy of the manutenzione_programmata table in two Hashtables keyed by id: one
' for active rows and one for inactive rows. CaricaElenchiManutenzioneProgrammata rebuilds both
' from the database. The insert, modify, deactivate and reactivate methods first run their SQL
' through utility.EseguiSql and only then change the tables, so a statement that throws leaves the
' tables as they were. getMaxId gives the id for a new record before it is inserted, and the
' getters hand out the live tables.
Imports System.Data.SqlClient

Public Class ManutenzioneProgrammata
    ''' <summary>
    ''' Both tables hold boxed recordManutenzioneProgrammata values keyed by id; the methods below
    ''' move an id from one table to the other rather than keeping it in both.
    ''' </summary>
    Private elencoManutenzioneProgrammataAttivi As Hashtable
    Private elencoManutenzioneProgrammataInattivi As Hashtable

    Public Structure recordManutenzioneProgrammata
        Dim id As Integer
        Dim descrizione As String
        Dim scadenza As Long
        Dim attivo As Boolean
    End Structure

    Public Sub New()
        elencoManutenzioneProgrammataAttivi = New Hashtable
        elencoManutenzioneProgrammataInattivi = New Hashtable
    End Sub

    ''' <summary>
    ''' Returns one more than the largest id, or 1 when the table is empty, because max(id) then
    ''' yields NULL; for example, ids 3, 7 and 12 give 13. The value is worked out at call time, so
    ''' two callers who ask before either one inserts get the same number.
    ''' </summary>
    Public Function getMaxId() As Integer

        Dim cmd As String
        Dim maxId As Integer = 1

        Dim rec As SqlDataReader

        cmd = "select max(id) from manutenzione_programmata"

        Try
            utility.ApriConnessione()
            rec = utility.LeggiDati(cmd)

            If rec.Read And Not IsDBNull(rec(0)) Then
                maxId = rec(0) + 1
            End If

            rec.Close()

            utility.ChiudiConnessione()

            Return maxId

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the live Hashtable rather than a copy, so changes the caller makes are seen by this
    ''' class.
    ''' </summary>
    Public Function getManutenzioneProgrammataAttivi() As Hashtable
        Return elencoManutenzioneProgrammataAttivi
    End Function

    Public Function getManutenzioneProgrammataInattivi() As Hashtable
        Return elencoManutenzioneProgrammataInattivi
    End Function

    ''' <summary>
    ''' Both tables are emptied before the query runs, so a failure part-way through the read leaves
    ''' them holding only the rows read so far. Each row goes to one table according to its attivo
    ''' column, and Hashtable.Add throws if the same id comes up twice.
    ''' </summary>
    Public Sub CaricaElenchiManutenzioneProgrammata()
        Dim cmd As String
        Dim tempRecord As recordManutenzioneProgrammata

        elencoManutenzioneProgrammataAttivi.Clear()
        elencoManutenzioneProgrammataInattivi.Clear()

        cmd = "select * from manutenzione_programmata"

        Try
            utility.ApriConnessione()
            Dim rec As SqlDataReader = utility.LeggiDati(cmd)

            Do While rec.Read
                tempRecord = New recordManutenzioneProgrammata
                tempRecord.id = rec("id")
                tempRecord.descrizione = rec("descrizione")
                tempRecord.scadenza = rec("scadenza")
                tempRecord.attivo = rec("attivo")

                If tempRecord.attivo Then
                    elencoManutenzioneProgrammataAttivi.Add(tempRecord.id, tempRecord)
                Else
                    elencoManutenzioneProgrammataInattivi.Add(tempRecord.id, tempRecord)
                End If
            Loop

            rec.Close()
            utility.ChiudiConnessione()

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento elenchi manutenzione programmata. " & ex.Message)
        End Try
    End Sub

    Public Sub InserisciManutenzioneProgrammata(ByVal nuovoRecord As recordManutenzioneProgrammata)
        Dim cmd As String

        ' Values are positional, so their order (id, descrizione, scadenza, attivo) has to match
        ' the table's column order. Doubling apostrophes keeps the text a single SQL literal: a
        ' descrizione of l'olio is written as 'l''olio'.
        cmd = "insert into manutenzione_programmata values (" & nuovoRecord.id
        cmd = cmd & ", '" & Replace(nuovoRecord.descrizione, "'", "''")
        cmd = cmd & "', " & nuovoRecord.scadenza
        If nuovoRecord.attivo Then
            cmd = cmd & ", 1)"
        Else
            cmd = cmd & ", 0)"
        End If

        Try
            utility.EseguiSql(cmd)

            ' The tables change only after the statement succeeds, and Add throws if the id is
            ' already in the chosen table.
            If nuovoRecord.attivo Then
                elencoManutenzioneProgrammataAttivi.Add(nuovoRecord.id, nuovoRecord)
            Else
                elencoManutenzioneProgrammataInattivi.Add(nuovoRecord.id, nuovoRecord)
            End If
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento manutenzione programmata. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only descrizione and scadenza are updated; attivo is left unchanged in the database. The
    ''' entry is replaced in the list that already holds it.
    ''' </summary>
    Public Sub ModificaManutenzioneProgrammata(ByVal tempRecord As recordManutenzioneProgrammata)
        Dim cmd As String

        cmd = "update manutenzione_programmata set descrizione = '" & Replace(tempRecord.descrizione, "'", "''")
        cmd = cmd & "', scadenza = " & tempRecord.scadenza

        cmd = cmd & " where id = " & tempRecord.id

        Try
            utility.EseguiSql(cmd)
            ' An id found in neither table falls to the Else branch and ends up in the active
            ' table, because the Item setter adds keys that are missing.
            If elencoManutenzioneProgrammataInattivi.ContainsKey(tempRecord.id) Then
                elencoManutenzioneProgrammataInattivi.Item(tempRecord.id) = tempRecord
            Else
                elencoManutenzioneProgrammataAttivi.Item(tempRecord.id) = tempRecord
            End If
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica manutenzione programmata. " & ex.Message)
        End Try
    End Sub

    Public Sub DisattivaManutenzioneProgrammata(ByVal tempRecord As recordManutenzioneProgrammata)
        Dim cmd As String

        cmd = "update manutenzione_programmata set attivo = 0 where id = " & tempRecord.id

        Try
            utility.EseguiSql(cmd)
            ' Remove does nothing when the id is absent, but Add throws if the id is already in
            ' the inactive table; by that point the database update has already run.
            elencoManutenzioneProgrammataAttivi.Remove(tempRecord.id)
            elencoManutenzioneProgrammataInattivi.Add(tempRecord.id, tempRecord)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore eliminazione manutenzione programmata. " & ex.Message)
        End Try
    End Sub

    Public Sub RiattivaManutenzioneProgrammata(ByVal tempRecord As recordManutenzioneProgrammata)
        Dim cmd As String

        cmd = "update manutenzione_programmata set attivo = 1 where id = " & tempRecord.id

        Try
            utility.EseguiSql(cmd)
            ' Mirrors the deactivate step: the id leaves the inactive table and is added to the
            ' active one, and Add throws if it is already there.
            elencoManutenzioneProgrammataInattivi.Remove(tempRecord.id)
            elencoManutenzioneProgrammataAttivi.Add(tempRecord.id, tempRecord)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore riattivazione manutenzione programmata. " & ex.Message)
        End Try
    End Sub

End Class
