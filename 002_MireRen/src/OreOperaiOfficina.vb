''' <summary>
''' Reads and writes hour entries in ore_operai_officina, each tied to a worker by matricola and to
''' an intervention by its integer id. No state is kept between calls: every method goes to the
''' database through utility. Ids are supplied by the caller, and getMaxId gives the next free one
''' for InserisciOreOperaiOfficina.
''' </summary>
Public Class OreOperaiOfficina

    Structure recordOreOperaiOfficina
        Public id As Integer
        Public data As Date
        Public matricola As String
        Public nominativo As String
        Public intervento As Integer
        Public ore As Double
        Public mansione As Integer
    End Structure

    ''' <summary>
    ''' Lists the hour rows of one intervention, with surname and name joined into nominativo. The
    ''' left join keeps a row even when no operaio matches its matricola. data, intervento and
    ''' mansione keep their default values because the query does not select them.
    ''' </summary>
    Public Function getOreOperaiOfficinaByIntervento(ByVal idIntervento As Integer) As List(Of recordOreOperaiOfficina)
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader = Nothing

        Dim elencoOre As New List(Of recordOreOperaiOfficina)
        Dim tempData As New recordOreOperaiOfficina

        sql = "select ore.id, ore.matricola, o.cognome, o.nome, ore.ore "
        sql += "from ore_operai_officina as ore "
        sql += "left join operaio as o on o.matricola = ore.matricola "
        sql += "where ore.intervento = " & idIntervento

        Try
            utility.ApriConnessione()
            dr = utility.LeggiDati(sql)

            While dr.Read
                tempData.id = dr.Item("id")
                tempData.matricola = dr.Item("matricola")
                tempData.nominativo = dr.Item("cognome") & " " & dr.Item("nome")
                tempData.ore = dr.Item("ore")

                elencoOre.Add(tempData)
            End While

            dr.Close()
            utility.ChiudiConnessione()

            Return elencoOre

        Catch ex As Exception
            If dr IsNot Nothing Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati ore operai." & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The explicit column list leaves mansione out, so it is not stored. The date and hours pass
    ''' through utility.RestituisciData and utility.ConvertiAPunto before entering the SQL text.
    ''' </summary>
    Public Sub InserisciOreOperaiOfficina(ByVal nuovoRecord As recordOreOperaiOfficina)
        Dim sql As String

        sql = "insert into ore_operai_officina (id, data, matricola, intervento, ore) "
        sql += "values (" & nuovoRecord.id
        sql += ", '" & utility.RestituisciData(nuovoRecord.data, True)
        sql += "', '" & Replace(nuovoRecord.matricola, "'", "''")
        sql += "', " & nuovoRecord.intervento
        sql += ", " & utility.ConvertiAPunto(nuovoRecord.ore) & ")"

        Try
            utility.EseguiSql(sql)

        Catch ex As Exception
            Throw New Exception("Errore inserimento ore operai officina! " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only ore changes, located by id; the other fields of tempRecord are ignored.
    ''' </summary>
    Public Sub ModificaOreOperaiOfficina(ByVal tempRecord As recordOreOperaiOfficina)
        Dim sql As String

        sql = "update ore_operai_officina set ore = " _
            & utility.ConvertiAPunto(tempRecord.ore)
        sql += " where id = " & tempRecord.id

        Try
            utility.EseguiSql(sql)

        Catch ex As Exception
            Throw New Exception("Errore modifica ore operai officina! " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Totals one worker's hours on one date, and SUM over no matching rows gives NULL, which
    ''' becomes 0. For example, entries of 3.5 and 4 return 7.5. An aggregate without GROUP BY
    ''' always yields one row, so the unchecked Read finds it.
    ''' </summary>
    Public Function countOreOperaio(ByVal matricola As String, ByVal giorno As Date) As Double
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim oreTot As Double

        sql = "select sum(ore) "
        sql += "from ore_operai_officina where matricola = '" & Replace(matricola, "'", "''")
        sql += "' and data = '" & utility.RestituisciData(giorno, True) & "'"

        Try
            utility.ApriConnessione()

            dr = utility.LeggiDati(sql)
            dr.Read()

            If IsDBNull(dr.Item(0)) Then
                oreTot = 0
            Else
                oreTot = dr.Item(0)
            End If

            dr.Close()
            utility.ChiudiConnessione()
            Return oreTot

        Catch ex As Exception
            If dr IsNot Nothing Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore conteggio ore operai officina! " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Highest id plus one, or 1 when the table is empty; ids up to 41 give 42.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim sql As String = ""
        Dim dr As SqlClient.SqlDataReader
        Dim maxId As Integer = 1
        sql = "select max(id) from ore_operai_officina"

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

End Class
