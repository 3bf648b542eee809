''' <summary>
''' Reads the hours booked by workers against shift reports (rapportino) from the cdc_operai table.
''' One method returns per-group summaries over a date range, one returns a single total filtered by
''' job-category flags and underground zone, and one returns the raw hour rows of a single report
''' keyed by row id. Each query opens the connection through utility, reads, closes, and on failure
''' closes and rethrows a new Exception carrying only the original message. Nothing is cached
''' between calls.
''' </summary>
Public Class lavoroOperai
    ''' <summary>
    ''' One cdc_operai row as read by CaricaDati, field for field.
    ''' </summary>
    Structure lavoroOperaio
        Dim id As Integer
        Dim data As Date
        Dim settimana As Integer
        Dim matricola As String
        Dim rapportino As Integer
        Dim ore As Double
        Dim db As Double
    End Structure

    ''' <summary>
    ''' One grouped line of GetDettagliOperai, in which ore is the summed hours for that group.
    ''' </summary>
    Structure dettagliOperai
        Dim turno As String
        Dim capoturno As String
        Dim livello As String
        Dim cantiere As String
        Dim lavoro As String
        Dim zona As String
        Dim dettaglio_turno As String
        Dim ore As Double
    End Structure

    ''' <summary>
    ''' The first eight flags select job categories that are OR-ed together in CalcolaOreOperai;
    ''' sotto_talco and sotto_cemento are instead matched exactly as 1 or 0.
    ''' </summary>
    Structure opzioniReportOreOperai
        Dim coltivazione As Boolean
        Dim battuti As Boolean
        Dim esplorazione As Boolean
        Dim manutenzione As Boolean
        Dim officina As Boolean
        Dim preparazione As Boolean
        Dim rampe As Boolean
        Dim ripiena As Boolean
        Dim sotto_talco As Boolean
        Dim sotto_cemento As Boolean
    End Structure

    ''' <summary>
    ''' Returns hours for reports dated from dataInizio to dataFine, both included.
    ''' </summary>
    Public Function GetDettagliOperai(ByVal dataInizio As DateTime, ByVal dataFine As DateTime) As List(Of dettagliOperai)
        Dim sql As String
        Dim rs As SqlClient.SqlDataReader
        Dim tempDettaglioOperai As dettagliOperai
        Dim listaDettagliOperai As New List(Of dettagliOperai)

        ' Grouping by shift, shift leader, level, site, job, zone flags and shift detail makes SUM
        ' add all hour rows of the matching reports into one line per combination.
        sql = "select t.nome as turno, o.cognome, o.nome, liv.descrizione as livello, c.nome as cantiere, l.descrizione as lavoro, r.sotto_talco, r.sotto_cemento, dettaglio_turno, SUM(cdc.ore) as ore "
        sql &= "from rapportino as r "
        sql &= "left join turno as t on r.turno = t.id "
        sql &= "left join operaio as o on o.matricola = r.capoturno "
        sql &= "left join cantiere as c on c.id = r.cantiere "
        sql &= "left join livelli as liv on c.livello = liv.id "
        sql &= "left join lavoro as l on l.id = r.lavoro "
        ' The left join keeps reports with no hour rows; their SUM is NULL and is turned into 0
        ' below.
        sql &= "left join cdc_operai as cdc on cdc.rapportino = r.id "
        sql &= "where r.data >= '" & utility.RestituisciData(dataInizio, True) & "' "
        sql &= "and r.data <= '" & utility.RestituisciData(dataFine, True) & "' "
        sql &= "group by t.nome, o.cognome, o.nome, liv.descrizione, c.nome, l.descrizione, r.sotto_talco, r.sotto_cemento, dettaglio_turno"

        Try
            utility.ApriConnessione()
            rs = utility.LeggiDati(sql)

            While rs.Read
                ' The structure is reset on each row so no field can carry over from the previous
                ' row.
                tempDettaglioOperai = Nothing
                tempDettaglioOperai.turno = rs.Item("turno")
                ' The shift leader is shown as surname, a space, then first name.
                tempDettaglioOperai.capoturno = rs.Item("cognome") & " " & rs.Item("nome")
                tempDettaglioOperai.livello = rs.Item("livello")
                tempDettaglioOperai.cantiere = rs.Item("cantiere")
                tempDettaglioOperai.lavoro = rs.Item("lavoro")

                ' Only sotto_talco is tested, so a report with both flags false is still labelled
                ' "Sotto cemento".
                If rs.Item("sotto_talco") Then
                    tempDettaglioOperai.zona = "Sotto talco"
                Else
                    tempDettaglioOperai.zona = "Sotto cemento"
                End If

                If Not IsDBNull(rs.Item("dettaglio_turno")) Then
                    tempDettaglioOperai.dettaglio_turno = rs.Item("dettaglio_turno")
                Else
                    tempDettaglioOperai.dettaglio_turno = "Non disponibile"
                End If

                If IsDBNull(rs.Item("ore")) Then
                    tempDettaglioOperai.ore = 0
                Else
                    tempDettaglioOperai.ore = rs.Item("ore")
                End If

                listaDettagliOperai.Add(tempDettaglioOperai)
            End While

            rs.Close()
            utility.ChiudiConnessione()

            Return listaDettagliOperai

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dettagli lavoro operai. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns total hours of reports in the inclusive date range whose job has any selected
    ''' category flag set. Callers must set at least one category option, because otherwise the
    ''' parenthesised group is left empty.
    ''' </summary>
    Public Function CalcolaOreOperai(ByVal opzioni As opzioniReportOreOperai, ByVal dataInizio As Date, ByVal dataFine As Date) As Double
        Dim sql As String
        Dim rs As SqlClient.SqlDataReader
        Dim ore As Double
        ' Tracks whether a condition has been written yet, so "or " goes only between terms; for
        ' example, coltivazione and rampe give "(lavoro.coltivazione = 1 or lavoro.rampe = 1 )".
        Dim primo As Boolean = True

        sql = "select SUM(ore) "
        sql &= "from cdc_operai, rapportino, lavoro "
        sql &= "where cdc_operai.rapportino = rapportino.id "
        sql &= "and rapportino.lavoro = lavoro.id "
        sql &= "and ("

        If opzioni.coltivazione Then
            sql &= "lavoro.coltivazione = 1 "
            primo = False
        End If

        If opzioni.battuti Then
            If Not primo Then
                sql &= "or "
            Else
                primo = False
            End If
            sql &= "lavoro.battuti = 1 "
        End If

        If opzioni.esplorazione Then
            If Not primo Then
                sql &= "or "
            Else
                primo = False
            End If
            sql &= "lavoro.esplorazione = 1 "
        End If

        If opzioni.manutenzione Then
            If Not primo Then
                sql &= "or "
            Else
                primo = False
            End If
            sql &= "lavoro.manutenzione = 1 "
        End If

        If opzioni.officina Then
            If Not primo Then
                sql &= "or "
            Else
                primo = False
            End If
            sql &= "lavoro.officina = 1 "
        End If

        If opzioni.preparazione Then
            If Not primo Then
                sql &= "or "
            Else
                primo = False
            End If
            sql &= "lavoro.preparazione = 1 "
        End If

        If opzioni.rampe Then
            If Not primo Then
                sql &= "or "
            Else
                primo = False
            End If
            sql &= "lavoro.rampe = 1 "
        End If

        If opzioni.ripiena Then
            If Not primo Then
                sql &= "or "
            Else
                primo = False
            End If
            sql &= "lavoro.ripiena = 1 "
        End If

        ' The zone flags are always part of the filter: with sotto_cemento True and sotto_talco
        ' False, only reports with sotto_cemento = 1 and sotto_talco = 0 are counted.
        sql &= ") and rapportino.sotto_cemento = " & Convert.ToInt32(opzioni.sotto_cemento)
        sql &= " and rapportino.sotto_talco = " & Convert.ToInt32(opzioni.sotto_talco)
        sql &= " and rapportino.data >= '" & utility.RestituisciData(dataInizio, True)
        sql &= "' and rapportino.data <= '" & utility.RestituisciData(dataFine, True) & "'"

        Try
            utility.ApriConnessione()
            rs = utility.LeggiDati(sql)
            ' An aggregate without GROUP BY always yields exactly one row, so a single Read is
            ' enough.
            rs.Read()

            ' SUM is NULL when no rows match, and that case is reported as 0 hours.
            If IsDBNull(rs.Item(0)) Then
                ore = 0
            Else
                ore = rs.Item(0)
            End If

            rs.Close()
            utility.ChiudiConnessione()

            Return ore
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel calcolare le ore totali degli operai. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns every cdc_operai row of one report, keyed by its id, with each value a boxed
    ''' lavoroOperaio.
    ''' </summary>
    Public Function CaricaDati(ByVal idRapportino As Integer) As Hashtable
        Dim sql As String
        Dim rs As SqlClient.SqlDataReader
        Dim datiCaricati As New Hashtable
        Dim lavOperaio As lavoroOperaio

        sql = "select * from cdc_operai where rapportino = " & idRapportino

        Try
            utility.ApriConnessione()
            rs = utility.LeggiDati(sql)

            ' All seven fields are assigned on each row, so reusing lavOperaio carries nothing
            ' over between rows.
            While rs.Read
                lavOperaio.id = rs.Item("id")
                lavOperaio.data = rs.Item("data")
                lavOperaio.settimana = rs.Item("settimana")
                lavOperaio.matricola = rs.Item("matricola")
                lavOperaio.rapportino = rs.Item("rapportino")
                lavOperaio.ore = rs.Item("ore")
                lavOperaio.db = rs.Item("db")

                ' The structure is stored as a copy; a repeated id would make Add throw, and that
                ' error is wrapped by the Catch below.
                datiCaricati.Add(lavOperaio.id, lavOperaio)
            End While

            rs.Close()
            utility.ChiudiConnessione()

            Return datiCaricati
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati da cdc_operai. " & ex.Message)
        End Try
    End Function
End Class
