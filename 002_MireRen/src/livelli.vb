' Caches the livelli table in two Hashtables keyed by level id, one for rows with attivo = 1 and
' one for rows with attivo = 0. CaricaDati refills them with two separate queries. The write
' methods run their SQL through utility.EseguiSql before touching the tables, so a statement that
' throws leaves the in-memory tables unchanged. ModificaLivello can move a level between the two
' tables when its attivo flag changes, while DisattivaLivello and RiattivaLivello change only the
' flag column. getMaxId supplies the id for a new level.
Imports System.Data.SqlClient

Public Class livelli
    Private elencoLivelliAttivi As Hashtable
    Private elencoLivelliInattivi As Hashtable

    Public Structure livello
        Dim id As Integer
        Dim descrizione As String
        Dim cdc As String
        Dim attivo As Boolean
        Dim Posizione As Integer
    End Structure

    Public Sub New()
        elencoLivelliAttivi = New Hashtable
        elencoLivelliInattivi = New Hashtable
    End Sub

    ''' <summary>
    ''' Loads active and inactive levels in two passes, each opening and closing the connection on
    ''' its own. If the first pass fails, the exception leaves before the inactive table is cleared,
    ''' so that table keeps its previous contents.
    ''' </summary>
    Public Sub CaricaDati()
        Dim cmd As String
        Dim rec As SqlDataReader
        Dim tempLivello As livello

        elencoLivelliAttivi.Clear()

        cmd = "select id, descrizione, cdc, attivo, posizione"
        cmd = cmd & " from livelli where attivo = 1"

        Try
            utility.ApriConnessione()
            rec = utility.LeggiDati(cmd)

            Do While rec.Read
                ' tempLivello is reused without New. Every field is overwritten on each row, and
                ' Add stores a boxed copy of the structure, so later rows do not change earlier
                ' entries.
                tempLivello.id = rec("id")
                tempLivello.descrizione = rec("descrizione")
                tempLivello.cdc = rec("cdc")
                tempLivello.attivo = rec("attivo")
                tempLivello.Posizione = rec("posizione")

                elencoLivelliAttivi.Add(tempLivello.id, tempLivello)
            Loop

            rec.Close()
            utility.ChiudiConnessione()
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento livelli attivi. " & ex.Message)
        End Try

        elencoLivelliInattivi.Clear()

        cmd = "select id, descrizione, cdc, attivo, posizione "
        cmd = cmd & " from livelli where attivo = 0"

        Try
            utility.ApriConnessione()
            rec = utility.LeggiDati(cmd)

            Do While rec.Read
                tempLivello.id = rec("id")
                tempLivello.descrizione = rec("descrizione")
                tempLivello.cdc = rec("cdc")
                tempLivello.attivo = rec("attivo")
                tempLivello.Posizione = rec("posizione")

                elencoLivelliInattivi.Add(tempLivello.id, tempLivello)
            Loop

            rec.Close()
            utility.ChiudiConnessione()
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento livelli attivi. " & ex.Message)
        End Try
    End Sub

    Public Function getLivelliAttivi() As Hashtable
        Return elencoLivelliAttivi
    End Function

    Public Function getLivelliInattivi() As Hashtable
        Return elencoLivelliInattivi
    End Function

    ''' <summary>
    ''' Returns max(id) + 1, or 1 when the table has no rows and max(id) is NULL; with a highest id
    ''' of 9 the result is 10.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim cmd As String
        Dim maxId As Integer = 1

        Dim rec As SqlDataReader

        cmd = "select max(id) from livelli"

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


    Public Sub InserisciLivello(ByVal nuovoLivello As livelli.livello)
        Dim cmd As String

        ' Positional insert: id, descrizione, cdc, the attivo flag, and a literal 0 for the last
        ' column, so nuovoLivello.Posizione is not written here. For id 7, descrizione Linea A,
        ' cdc A'B and attivo True, the text becomes insert into livelli values (7, 'Linea A',
        ' 'A''B', 1, 0).
        cmd = "insert into livelli values (" & nuovoLivello.id
        cmd = cmd & ", '" & Replace(nuovoLivello.descrizione, "'", "''")
        cmd = cmd & "', '" & Replace(nuovoLivello.cdc, "'", "''")
        If nuovoLivello.attivo Then
            cmd = cmd & "', 1"
        Else
            cmd = cmd & "', 0"
        End If
        cmd = cmd & ", 0)"


        Try
            utility.EseguiSql(cmd)
            ' The table chosen matches the flag written to the row, and Add throws if the id is
            ' already in that table.
            If nuovoLivello.attivo Then elencoLivelliAttivi.Add(nuovoLivello.id, nuovoLivello)
            If Not nuovoLivello.attivo Then elencoLivelliInattivi.Add(nuovoLivello.id, nuovoLivello)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento nuovo livello. " & ex.Message)
        End Try
    End Sub

    Public Sub ModificaLivello(ByVal tempLivello As livelli.livello)
        Dim cmd As String

        cmd = "update livelli set descrizione = '" & Replace(tempLivello.descrizione, "'", "''")
        cmd = cmd & "', cdc = '" & Replace(tempLivello.cdc, "'", "''")
        cmd = cmd & "', attivo = "

        If tempLivello.attivo Then
            cmd = cmd & "1"
        Else
            cmd = cmd & "0"
        End If

        cmd = cmd & ", posizione = " & tempLivello.Posizione

        cmd = cmd & " where id = " & tempLivello.id

        Try
            utility.EseguiSql(cmd)
            ' The id is removed from the table that does not match its new flag, then stored
            ' through the Item setter, which adds the key when it is missing. A level saved with
            ' attivo False therefore leaves the active table and lands in the inactive one.
            If tempLivello.attivo Then elencoLivelliInattivi.Remove(tempLivello.id)
            If Not tempLivello.attivo Then elencoLivelliAttivi.Remove(tempLivello.id)
            If tempLivello.attivo Then elencoLivelliAttivi.Item(tempLivello.id) = tempLivello
            If Not tempLivello.attivo Then elencoLivelliInattivi.Item(tempLivello.id) = tempLivello
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica livello. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike ModificaLivello, only the attivo column changes. The record is stored in the inactive
    ''' table as passed, and Add throws if that id is already there.
    ''' </summary>
    Public Sub DisattivaLivello(ByVal tempLivello As livello)
        Dim cmd As String

        Try
            cmd = "update livelli set attivo = 0 where id = " & tempLivello.id
            utility.EseguiSql(cmd)

            elencoLivelliAttivi.Remove(tempLivello.id)
            elencoLivelliInattivi.Add(tempLivello.id, tempLivello)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica livello. " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Counterpart of DisattivaLivello: it expects a level that is currently in the inactive table,
    ''' because Add into the active table throws on a duplicate id.
    ''' </summary>
    Public Sub RiattivaLivello(ByVal tempLivello As livello)
        Dim cmd As String

        Try
            cmd = "update livelli set attivo = 1 where id = " & tempLivello.id
            utility.EseguiSql(cmd)

            elencoLivelliInattivi.Remove(tempLivello.id)
            elencoLivelliAttivi.Add(tempLivello.id, tempLivello)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica livello. " & ex.Message)
        End Try
    End Sub

End Class
