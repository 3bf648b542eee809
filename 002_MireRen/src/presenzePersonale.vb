''' <summary>
''' Reads and writes attendance rows of the presenza table, joining turno, stato_presenza and
''' operaio to attach descriptions and the worker's name. No cached state is kept. CaricaDati
''' returns a fresh Hashtable keyed by row id, while ModificaDati, EliminaDati and InserisciRecord
''' each send one statement through utility.EseguiSql, and a caller can take a new id from getMaxId.
''' </summary>
Public Class presenzePersonale

    ''' <summary>
    ''' One presenza row plus joined text: descStato comes from stato_presenza.descrizione,
    ''' descTurno from turno.nome and nominativo from the operaio names. Only the id fields idStato
    ''' and idTurno are written back.
    ''' </summary>
    Structure recordPresenza
        Public id As Integer
        Public data As Date
        Public settimana As Integer
        Public matricola As String
        Public nominativo As String
        Public idStato As Integer
        Public descStato As String
        Public idTurno As Integer
        Public descTurno As String
        Public oreTot As Double
        Public sabato As Boolean
    End Structure

    ''' <summary>
    ''' Loads the rows for one date, keeping only those with both primo_turno_sabato and
    ''' secondo_turno_sabato at 0.
    ''' </summary>
    Public Function CaricaDati(ByVal data As Date) As Hashtable
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader
        Dim tempRecordPresenza As recordPresenza

        Dim elencoPresenze As New Hashtable

        ' operaio.nome is aliased nomeO because turno also has a nome column. Reading by name then
        ' gets the shift name from nome and the worker's from nomeO.
        sql = "select p.id, p.data, p.settimana, p.matricola, p.stato, p.turno, p.ore_tot, p.sabato, t.nome, sp.descrizione, o.cognome, o.nome as nomeO "
        ' The left joins keep rows that have no matching turno or stato. A NULL descrizione or
        ' turno nome then fails its conversion to String in the loop, and the Catch reports it.
        sql += "from presenza as p left join turno as t on p.turno = t.id left join stato_presenza as sp on p.stato = sp.id_stato left join operaio as o on p.matricola = o.matricola "
        sql += "where data = '" & utility.RestituisciData(data, True) & "' and primo_turno_sabato = 0 and secondo_turno_sabato = 0"

        Try
            utility.ApriConnessione()

            dr = utility.LeggiDati(sql)
            While dr.Read
                tempRecordPresenza.id = dr.Item("id")
                tempRecordPresenza.data = dr.Item("data")
                tempRecordPresenza.settimana = dr.Item("settimana")
                tempRecordPresenza.matricola = dr.Item("matricola")
                tempRecordPresenza.nominativo = dr.Item("cognome") & " " & dr.Item("nomeO")
                tempRecordPresenza.idStato = dr.Item("stato")
                tempRecordPresenza.descStato = dr.Item("descrizione")
                tempRecordPresenza.idTurno = dr.Item("turno")
                tempRecordPresenza.descTurno = dr.Item("nome")
                tempRecordPresenza.oreTot = dr.Item("ore_tot")
                tempRecordPresenza.sabato = dr.Item("sabato")
                ' Keyed by presenza id; Add throws if an id repeats.
                elencoPresenze.Add(tempRecordPresenza.id, tempRecordPresenza)
            End While

            dr.Close()
            utility.ChiudiConnessione()

            Return elencoPresenze
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento presenze. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every stored column of the row with this id, including data and matricola. id is
    ''' the key and cannot change here.
    ''' </summary>
    Public Sub ModificaDati(ByVal tempPresenza As recordPresenza)
        Dim sql As String

        sql = "update presenza set data = '" & utility.RestituisciData(tempPresenza.data, True)
        sql += "', settimana = " & tempPresenza.settimana
        sql += ", matricola = '" & Replace(tempPresenza.matricola, "'", "''")
        sql += "', stato = " & tempPresenza.idStato
        sql += ", turno = " & tempPresenza.idTurno
        sql += ", ore_tot = " & utility.ConvertiAPunto(tempPresenza.oreTot)
        ' The trailing space keeps the following where clause separated from the flag.
        If tempPresenza.sabato Then
            sql += ", sabato = 1 "
        Else
            sql += ", sabato = 0 "
        End If
        sql += "where id = " & tempPresenza.id

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore modifica dati presenze. " _
                                & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by id only, and the other fields of tempRecord are unused. An id that matches no row
    ''' removes nothing.
    ''' </summary>
    Public Sub EliminaDati(ByVal tempRecord As recordPresenza)
        Dim sql As String

        sql = "delete from presenza where id = " & tempRecord.id

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore eliminazione record presenza. " _
                                & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' max(id) + 1, or 1 for an empty presenza table; ids 1 to 250 give 251.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim sql As String = ""
        Dim dr As SqlClient.SqlDataReader
        Dim maxId As Integer = 1
        sql = "select max(id) from presenza"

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
    ''' No column list, so values bind positionally as id, data, settimana, matricola, stato, turno,
    ''' ore_tot, sabato. The joined descriptions are not stored.
    ''' </summary>
    Public Sub InserisciRecord(ByVal nuovoRecord As recordPresenza)
        Dim sql As String

        sql = "insert into presenza values (" & nuovoRecord.id
        sql += ", '" & utility.RestituisciData(nuovoRecord.data, True)
        sql += "', " & nuovoRecord.settimana
        sql += ", '" & Replace(nuovoRecord.matricola, "'", "''")
        sql += "', " & nuovoRecord.idStato
        sql += ", " & nuovoRecord.idTurno
        sql += ", " & utility.ConvertiAPunto(nuovoRecord.oreTot)
        If nuovoRecord.sabato Then
            sql += ", 1)"
        Else
            sql += ", 0)"
        End If

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore inserimento record presenza. " _
                                & ex.Message)
        End Try
    End Sub

End Class
