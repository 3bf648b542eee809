Imports System.Data.SqlClient

''' <summary>
''' Allowance types (indennita) and the allowances a shift leader assigns to workers
''' (indennita_assegnate).
''' </summary>
Public Class indennita

    ''' <summary>
    ''' Row of the indennita table as GetIndennita returns it: the id goes into
    ''' indennita_assegnate.id_indennita and the description is what is shown.
    ''' </summary>
    Public Structure recordIndennita
        Public id As Integer
        Public descrizione As String
    End Structure

    ''' <summary>
    ''' Input of AssegnaIndennita; each field fills one column of indennita_assegnate, with
    ''' numeroIndennita going to the numero column.
    ''' </summary>
    Public Structure recordIndennitaAssegnata
        Public idIndennita As Integer
        Public matricolaOperaio As String
        Public matricolaCapoturno As String
        Public numeroIndennita As Integer
        Public dataInserimento As Date
        Public noteIndennita As String
    End Structure

    ''' <summary>
    ''' The active allowance types, by description.
    ''' </summary>
    Public Function GetIndennita() As List(Of recordIndennita)
        Dim elenco As New List(Of recordIndennita)
        ' A single structure is reused for every row. Because it is a value type, each Add stores
        ' a copy, so earlier entries are not overwritten.
        Dim ind As recordIndennita
        Try
            ' Only types with attivo = 1 are listed. A type switched off leaves this choice, but
            ' GetIndennitaAssegnateDT does not filter on attivo and still shows its past
            ' assignments.
            For Each riga As DataRow In utility.LeggiDatiDT("select id, descrizione from indennita where attivo = 1 order by descrizione").Rows
                ind.id = riga("id")
                ind.descrizione = riga("descrizione")
                elenco.Add(ind)
            Next
            Return elenco
        Catch ex As Exception
            ' Only the original message is carried, after the prefix; the original exception is
            ' not attached as inner exception.
            Throw New Exception("Errore caricamento indennità. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The allowance is stored for the day of dataInserimento, whatever its time.
    ''' </summary>
    Public Sub AssegnaIndennita(ByVal ind As recordIndennitaAssegnata)
        Try
            ' A note left as Nothing is stored as an empty string through the two-argument If. The
            ' worker and shift leader codes are passed as given.
            utility.EseguiSql("insert into indennita_assegnate (id_indennita, matricola_operaio, matricola_capoturno, numero, data, note) values (@idIndennita, @matricolaOperaio, @matricolaCapoturno, @numero, @data, @note)",
                              New SqlParameter("@idIndennita", ind.idIndennita),
                              New SqlParameter("@matricolaOperaio", ind.matricolaOperaio),
                              New SqlParameter("@matricolaCapoturno", ind.matricolaCapoturno),
                              New SqlParameter("@numero", ind.numeroIndennita),
                              New SqlParameter("@data", ind.dataInserimento.Date),
                              New SqlParameter("@note", If(ind.noteIndennita, "")))
        Catch ex As Exception
            Throw New Exception("Errore inserimento indennità. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The allowances the shift leader assigned on the day of data; column 0 is the record's id.
    ''' </summary>
    Public Function GetIndennitaAssegnateDT(ByVal data As Date, ByVal matCapoturno As String) As DataTable
        Dim sql As String
        ' The aliases become the DataTable's column names. ia.id stays in column 0 for
        ' EliminaIndennitaAssegnataById.
        sql = "select ia.id, ia.matricola_operaio as Matricola, o.cognome as Cognome, o.nome as Nome, i.descrizione as Indennità, ia.numero as Numero, ia.note as Note "
        sql &= "from indennita_assegnate as ia "
        sql &= "inner join indennita as i on ia.id_indennita = i.id "
        ' These are inner joins, so an assignment whose type or worker has no matching row is left
        ' out of the table.
        sql &= "inner join operaio as o on ia.matricola_operaio = o.matricola "
        ' Both the day and the shift leader must match, so another leader's allowances on the same
        ' day are not listed.
        sql &= "where ia.data = @data and ia.matricola_capoturno = @matricolaCapoturno "
        sql &= "order by o.cognome, o.nome, i.descrizione"
        Try
            Return utility.LeggiDatiDT(sql, New SqlParameter("@data", data.Date), New SqlParameter("@matricolaCapoturno", matCapoturno))
        Catch ex As Exception
            Throw New Exception("Errore caricamento indennità assegnate. " & ex.Message)
        End Try
    End Function

    Public Sub EliminaIndennitaAssegnataById(ByVal id As Integer)
        Try
            ' Deletes the single assignment with that id, as read from column 0 of
            ' GetIndennitaAssegnateDT.
            utility.EseguiSql("delete from indennita_assegnate where id = @id", New SqlParameter("@id", id))
        Catch ex As Exception
            Throw New Exception("Errore eliminazione indennità assegnata. " & ex.Message)
        End Try
    End Sub

End Class
