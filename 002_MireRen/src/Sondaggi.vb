''' <summary>
''' Reads and writes rows of the sondaggi table, where each row is a drilling record tied to a
''' cantiere, through SQL strings run by the shared utility connection helpers. Nothing is cached
''' here: every call goes straight to the database. Writes go through utility.EseguiSql, and dates
''' and numbers are formatted by utility.RestituisciData and utility.ConvertiAPunto before being
''' placed in the text. Reads left-join cantiere to fill the site name. They return one record, a
''' list of records, or a DataTable for a date range.
''' </summary>
Public Class Sondaggi

    ''' <summary>
    ''' descCantiere is filled only by the reads, from the joined cantiere name; the insert and
    ''' update never write it.
    ''' </summary>
    Public Structure recordSondaggi

        Dim id As Integer
        Dim idCantiere As Integer
        Dim descCantiere As String
        Dim nomeSondaggio As String
        Dim dataInizioForo As DateTime
        Dim dataFineForo As DateTime
        Dim metriTotali As Double
        Dim turni As Double

    End Structure

    Public Sub InserisciRecord(ByVal nuovoRecord As recordSondaggi)

        Dim istruzione As String

        ' id is left out of the column list, so this statement sets no value for it. The record's
        ' id field is ignored on insert.
        istruzione = "insert into sondaggi (cantiere, nome, inizio_foro, fine_foro, metri, turni) values (" & _
        nuovoRecord.idCantiere & ", '" & Replace(nuovoRecord.nomeSondaggio, "'", "''") & "' , '" & utility.RestituisciData(nuovoRecord.dataInizioForo, True) & "' , '" & _
        utility.RestituisciData(nuovoRecord.dataFineForo, True) & "' , " & utility.ConvertiAPunto(nuovoRecord.metriTotali) & ", " & _
        utility.ConvertiAPunto(nuovoRecord.turni) & ")"

        Try

            utility.EseguiSql(istruzione)

        Catch ex As Exception
            Throw New Exception("Errore inserimento sondaggio. " & ex.Message)
        End Try

    End Sub

    Public Sub ModificaRecord(ByVal tempRecord As recordSondaggi)

        Dim istruzione As String

        ' Every stored column is overwritten, so the caller must pass a complete record, typically
        ' one obtained from GetRecordById.
        istruzione = "update sondaggi set " & _
                            "cantiere = " & tempRecord.idCantiere & ", " & _
                            "nome = '" & Replace(tempRecord.nomeSondaggio, "'", "''") & "', " & _
                            "inizio_foro = '" & utility.RestituisciData(tempRecord.dataInizioForo, True) & "', " & _
                            "fine_foro = '" & utility.RestituisciData(tempRecord.dataFineForo, True) & "', " & _
                            "metri = " & utility.ConvertiAPunto(tempRecord.metriTotali) & ", " & _
                            "turni = " & utility.ConvertiAPunto(tempRecord.turni) & _
                        " where id = " & tempRecord.id
        Try

            utility.EseguiSql(istruzione)

        Catch ex As Exception
            Throw New Exception("Errore modifica sondaggio. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' elimina il record passato come parametro
    ''' </summary>
    Public Sub EliminaRecord(ByVal tempRecord As recordSondaggi)

        Dim istruzione As String

        ' Only the id of the passed record is used; the other fields play no part.
        istruzione = "delete from sondaggi where id = " & tempRecord.id

        Try

            utility.EseguiSql(istruzione)

        Catch ex As Exception

            Throw New Exception("Errore modifica sondaggio. " & ex.Message)

        End Try

    End Sub

    Public Function GetRecordById(ByVal id As Integer) As recordSondaggi

        Dim richiesta As String
        Dim lettore As SqlClient.SqlDataReader

        Dim RecordSondaggio As recordSondaggi

        richiesta = "select s.id, c.id as idC, c.nome as descC, s.nome, inizio_foro, fine_foro, metri, turni " & _
                    "from sondaggi as s left join cantiere as c on s.cantiere = c.id " & _
                    "where s.id = " & id

        Try

            utility.ApriConnessione()

            lettore = utility.LeggiDati(richiesta)

            ' The result of Read is not checked. When no survey has this id there is no current
            ' row, so the Item reads below throw, and the caller receives the wrapped "Errore
            ' caricamento dati sondaggio" exception.
            lettore.Read()

            RecordSondaggio.id = lettore.Item("id")
            ' Because of the left join, a survey whose cantiere has no matching row yields DBNull
            ' in idC and descC. Assigning DBNull to these fields throws, so such a survey ends in
            ' the same exception.
            RecordSondaggio.idCantiere = lettore.Item("idC")
            RecordSondaggio.descCantiere = lettore.Item("descC")
            RecordSondaggio.nomeSondaggio = lettore.Item("nome")
            RecordSondaggio.dataInizioForo = lettore.Item("inizio_foro")
            RecordSondaggio.dataFineForo = lettore.Item("fine_foro")
            RecordSondaggio.metriTotali = lettore.Item("metri")
            RecordSondaggio.turni = lettore.Item("turni")

            lettore.Close()
            utility.ChiudiConnessione()

            Return RecordSondaggio


        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati sondaggio. " & ex.Message)
        End Try

    End Function

    Public Function GetSondaggi(ByVal dataInizio As DateTime, ByVal dataFine As DateTime) As List(Of recordSondaggi)

        Dim listaSondaggi As New List(Of recordSondaggi)
        Dim richiesta As String
        Dim lettore As SqlClient.SqlDataReader

        Dim RecordSondaggio As recordSondaggi

        ' Selects every survey whose drilling interval overlaps the period, including partial
        ' overlaps. A survey drilled from day 5 to day 12 is returned for a period from day 10 to
        ' day 20, since 12 ≥ 10 and 5 ≤ 20.
        richiesta = "select s.id, c.id as idC, c.nome as descC, s.nome, inizio_foro, fine_foro, metri, turni " & _
                    "from sondaggi as s left join cantiere as c on s.cantiere = c.id " & _
                    "where fine_foro >= '" & utility.RestituisciData(dataInizio, True) & "' and inizio_foro <= '" & utility.RestituisciData(dataFine, True) & "'"

        Try

            utility.ApriConnessione()

            lettore = utility.LeggiDati(richiesta)

            While lettore.Read()

                ' One structure variable is reused for every row. This works because List.Add
                ' stores a copy of the value.
                RecordSondaggio.id = lettore.Item("id")
                RecordSondaggio.idCantiere = lettore.Item("idC")
                RecordSondaggio.descCantiere = lettore.Item("descC")
                RecordSondaggio.nomeSondaggio = lettore.Item("nome")
                RecordSondaggio.dataInizioForo = lettore.Item("inizio_foro")
                RecordSondaggio.dataFineForo = lettore.Item("fine_foro")
                RecordSondaggio.metriTotali = lettore.Item("metri")
                RecordSondaggio.turni = lettore.Item("turni")

                listaSondaggi.Add(RecordSondaggio)

            End While

            lettore.Close()
            utility.ChiudiConnessione()

            Return listaSondaggi

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati sondaggi. " & ex.Message)
        End Try


    End Function

    Public Function GetSondaggiDT(ByVal dataInizio As DateTime, ByVal dataFine As DateTime) As DataTable

        Dim listaSondaggi As DataTable
        Dim richiesta As String

        ' Uses the same query and filter as GetSondaggi, so both return the same surveys for a
        ' period; here they come as the table built by utility.LeggiDatiDT instead of as
        ' structures.
        richiesta = "select s.id, c.id as idC, c.nome as descC, s.nome, inizio_foro, fine_foro, metri, turni " & _
                    "from sondaggi as s left join cantiere as c on s.cantiere = c.id " & _
                    "where fine_foro >= '" & utility.RestituisciData(dataInizio, True) & "' and inizio_foro <= '" & utility.RestituisciData(dataFine, True) & "'"

        Try

            utility.ApriConnessione()

            listaSondaggi = utility.LeggiDatiDT(richiesta)

            utility.ChiudiConnessione()

            Return listaSondaggi

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati sondaggi. " & ex.Message)
        End Try

    End Function


End Class
