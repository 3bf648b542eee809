' Wraps the permessi table. It inserts a user with fixed permission flags, replaces a stored
' password, deletes by id, reads one user or all of them, and computes the next free id. Nothing
' is cached: each method builds its SQL text, runs it through the utility helpers and rethrows
' failures with an Italian prefix.
Option Explicit On

Public Class Utenti
    ''' <summary>
    ''' Holds the columns read back by GetUtenteById. MD5password is written and read exactly as
    ''' given, and this class does no hashing itself.
    ''' </summary>
    Structure datiUtente
        Dim id As Integer
        Dim nominativo As String
        Dim MD5password As String
        Dim capoturno As String
    End Structure

    ''' <summary>
    ''' New users get inserimento = 1 and reportistica, gestioneElenchi, adminInserimento and admin
    ''' all set to 0. The caller supplies id, and the text fields have their single quotes doubled.
    ''' </summary>
    Public Sub InserisciUtente(ByVal nuovoUtente As datiUtente)
        Dim sql As String
        sql = "insert into permessi (id, utente, password, inserimento, reportistica, gestioneElenchi, adminInserimento, admin, capoturno) " & _
            "values (" & nuovoUtente.id & ", '" & Replace(nuovoUtente.nominativo, "'", "''") & "', '" & Replace(nuovoUtente.MD5password, "'", "''") & "', 1, 0, 0, 0, 0, '" & Replace(nuovoUtente.capoturno, "'", "''") & "')"

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore aggiunta nuovo utente. " & ex.Message)
        End Try
    End Sub
    Public Sub ResettaPassword(ByVal tempUtente As datiUtente)
        Dim sql As String
        sql = "update permessi set password = '" & Replace(tempUtente.MD5password, "'", "''") & "' where id = " & tempUtente.id

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore modifica password. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the row outright; no other table is touched here.
    ''' </summary>
    Public Sub RimuoviUtente(ByVal idUtente As Integer)
        Dim sql As String
        sql = "delete from permessi where id = " & idUtente

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore modifica password. " & ex.Message)
        End Try
    End Sub

    Public Function GetUtenteById(ByVal idUtente As Integer) As datiUtente
        Dim sql As String
        Dim rdr As SqlClient.SqlDataReader

        sql = "select * from permessi where id = " & idUtente
        Try
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            ' The result of Read is not checked. For an id with no row, the first field access
            ' throws and the caller gets the wrapped error instead of an empty datiUtente.
            rdr.Read()
            Dim returnValue As New datiUtente
            returnValue.id = rdr("id")
            returnValue.nominativo = rdr("utente")
            returnValue.MD5password = rdr("password")
            returnValue.capoturno = rdr("capoturno")

            rdr.Close()
            utility.ChiudiConnessione()
            Return returnValue
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati utente. " & ex.Message)
        End Try
    End Function

    Public Function GetUtentiDT() As DataTable
        Dim sql As String

        sql = "select * from permessi"
        Try
            utility.ApriConnessione()
            Dim returnValue As DataTable = utility.LeggiDatiDT(sql)
            utility.ChiudiConnessione()
            Return returnValue
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati utenti. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same rule as in Turni: one more than max(id) in permessi, or 1 when the table is
    ''' empty.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim sql As String
        Dim rdr As SqlClient.SqlDataReader
        Dim returnValue As Integer = 1
        sql = "select max(id) from permessi"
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

End Class
