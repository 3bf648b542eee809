' Deletes, updates and loads shift report records in a SQL Server database, using the rapportino
' structure to carry one report. Elimina and Modifica build SQL text from a structure and pass it
' to utility.EseguiSql. CaricaDati opens a connection through utility, reads the reports in a date
' range and returns them in a Hashtable keyed by report id, closing the connection itself. Every
' method rethrows failures as a new Exception whose message starts with its own text and ends with
' the original message.
Imports System.Data.SqlClient
Public Class rapportini
     ''' <summary>
     ''' Holds one report as CaricaDati reads it. Modifica writes only the editable columns, so
     ''' zona, the descriptions, the extraction quantities and the two totals are filled on load and
     ''' ignored on update.
     ''' </summary>
     Public Structure rapportino
        Dim id As Int32
        Dim data As DateTime
        Dim settimana As Int32
        Dim turno As String
        Dim matCapoturno As String
        Dim nominativoCapoturno As String
        Dim zona As Int32
        Dim idCantiere As Int32
        Dim descCantiere As String
        Dim idLavoro As Int32
        Dim descLavoro As String
        Dim coefficiente As Double
        Dim oreTot As Double
        Dim sottoTalco As Boolean
        Dim sottoCemento As Boolean
        Dim dettaglioTurno As String
        Dim sabato As Boolean
        Dim bianco As Double
        Dim grigio As Double
        Dim doc As Double
        Dim sterile As Double
        Dim tonnellate As Double
        Dim totProduzione As Double
        Dim totSterile As Double
        Dim metriRampa As Double
        Dim effettuatoAvanzamento As Boolean
    End Structure
    ''' <summary>
    ''' Deletes the rows that refer to the report in each related table, then the report row itself,
    ''' which goes last. Each delete is a separate statement, so if one fails, the deletes before it
    ''' have already run.
    ''' </summary>
    Public Sub Elimina(ByVal tempRapportino As rapportino)
        Try
            Dim sql As String

            sql = "delete from cdc_operai where rapportino = " & tempRapportino.id
            utility.EseguiSql(sql)

            sql = "delete from estrazione where rapportino = " & tempRapportino.id
            utility.EseguiSql(sql)

            sql = "delete from ripiena where rapportino = " & tempRapportino.id
            utility.EseguiSql(sql)

            sql = "delete from utilizzo_esplosivo where rapportino = " & tempRapportino.id
            utility.EseguiSql(sql)

            sql = "delete from utilizzo_macchine where rapportino = " & tempRapportino.id
            utility.EseguiSql(sql)

            sql = "delete from utilizzo_materiale where rapportino = " & tempRapportino.id
            utility.EseguiSql(sql)

            ' This table names its report reference column FK_Rapportino instead of rapportino.
            sql = "delete from attivita_rapportino where FK_Rapportino = " & tempRapportino.id
            utility.EseguiSql(sql)

            sql = "delete from rapportino where id = " & tempRapportino.id
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore eliminazione dati rapportino. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the editable columns of the report whose id matches tempRapportino.id. Single
    ''' quotes in the text fields are doubled so they stay inside the SQL literals.
    ''' </summary>
    Public Sub Modifica(ByVal tempRapportino As rapportino)
        Dim sql As String

        ' The shift is stored by id, so the shift name is looked up in the turno table. A name
        ' with no match makes the subquery return no row, and the column is set to NULL.
        sql = "update rapportino set turno = (select id from turno where nome = '" & Replace(tempRapportino.turno, "'", "''")
        sql &= "'), capoturno = '" & Replace(tempRapportino.matCapoturno, "'", "''")
        sql &= "', cantiere = " & tempRapportino.idCantiere
        sql &= ", lavoro = " & tempRapportino.idLavoro
        sql &= ", coefficiente = " & utility.ConvertiAPunto(tempRapportino.coefficiente)
        sql &= ", ore_tot = " & utility.ConvertiAPunto(tempRapportino.oreTot)
        If tempRapportino.sottoTalco Then
            sql &= ", sotto_talco = 1"
        Else
            sql &= ", sotto_talco = 0"
        End If
        If tempRapportino.sottoCemento Then
            sql &= ", sotto_cemento = 1"
        Else
            sql &= ", sotto_cemento = 0"
        End If
        sql &= ", dettaglio_turno = '" & Replace(tempRapportino.dettaglioTurno, "'", "''")
        ' metriRampa is stored in the metri_scavo column, which is the column CaricaDati reads it
        ' back from.
        sql &= "', metri_scavo = " & utility.ConvertiAPunto(tempRapportino.metriRampa)
        If tempRapportino.sabato Then
            sql &= ", sabato = 1"
        Else
            sql &= ", sabato = 0"
        End If
        If tempRapportino.effettuatoAvanzamento Then
            sql &= ", effettuato_avanzamento = 1"
        Else
            sql &= ", effettuato_avanzamento = 0"
        End If
        ' Every update also sets conteggia_sterile to 0, whatever the structure holds.
        sql &= ", conteggia_sterile = 0 where id = " & tempRapportino.id
        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore aggiornamento rapportino. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Both ends of the date range are included, because the query uses &gt;= and &lt;=.
    ''' </summary>
    Public Function CaricaDati(ByVal dataInizio As DateTime, ByVal dataFine As DateTime) As Hashtable
        Dim sql As String
        Dim myReader As SqlDataReader
        Dim dati As Hashtable
        Dim tempRapportino As rapportino
        Dim chiave As Int32

        dati = New Hashtable

        ' estrazione is left-joined, so a report with no extraction rows still comes back, with
        ' NULL sums that become 0 below. Because e.tonnellateBenna is in the GROUP BY, a report
        ' whose extraction rows use different bucket tonnages comes back as one row per tonnage.
        ' The loop merges those rows.
        sql = "select r.id, r.data, r.settimana, t.nome as turno, o.matricola, o.cognome, o.nome, c.nome as cantiere, r.cantiere as idCantiere, c.zona, l.descrizione as lavoro, r.lavoro as idLavoro, "
        sql &= "r.coefficiente, r.ore_tot, r.sotto_talco, r.sotto_cemento, r.dettaglio_turno, r.sabato, r.metri_scavo, "
        sql &= "sum(e.bianco) as bianco, sum(e.grigio) as grigio, sum(e.doc) as doc, sum(e.sterile) as sterile, e.tonnellateBenna as tonnellate, r.effettuato_avanzamento "
        sql &= "from rapportino as r left join estrazione as e on e.rapportino = r.id "
        sql &= "left join macchine as m on e.pala = m.id "
        sql &= "left join turno as t on r.turno = t.id "
        sql &= "left join operaio as o on r.capoturno = o.matricola "
        sql &= "left join cantiere as c on r.cantiere = c.id "
        sql &= "left join lavoro as l on r.lavoro = l.id "
        sql &= "where r.data >= '" & utility.RestituisciData(dataInizio, True)
        sql &= "' and r.data <= '" & utility.RestituisciData(dataFine, True) & "' "
        sql &= "group by r.id, r.data, r.settimana, t.nome, o.matricola, o.cognome, o.nome, c.nome, r.cantiere, c.zona, l.descrizione, r.lavoro, "
        sql &= "r.coefficiente, r.ore_tot, r.sotto_talco, r.sotto_cemento, r.dettaglio_turno, r.sabato, r.metri_scavo, e.tonnellateBenna, r.effettuato_avanzamento"
        Try
            utility.ApriConnessione()
            myReader = utility.LeggiDati(sql)
            ' tempRapportino is reused for every row, and each of its fields is reassigned here,
            ' so nothing carries over from the previous row. Storing the structure in the
            ' Hashtable boxes a copy of it.
            While myReader.Read()
                tempRapportino.id = myReader("id")
                tempRapportino.data = myReader("data")
                tempRapportino.settimana = myReader("settimana")
                If IsDBNull(myReader("turno")) Then tempRapportino.turno = "" Else tempRapportino.turno = myReader("turno")
                ' These columns have no DBNull check. A NULL here, such as a capoturno with no
                ' matching operaio row, makes the conversion throw, and the whole load fails.
                tempRapportino.matCapoturno = myReader("matricola")
                tempRapportino.nominativoCapoturno = myReader("cognome") & " " & myReader("nome")
                tempRapportino.descCantiere = myReader("cantiere")
                tempRapportino.idCantiere = myReader("idCantiere")
                tempRapportino.zona = myReader("zona")
                tempRapportino.descLavoro = myReader("lavoro")
                tempRapportino.idLavoro = myReader("idLavoro")
                tempRapportino.coefficiente = myReader("coefficiente")
                tempRapportino.oreTot = myReader("ore_tot")
                If IsDBNull(myReader("sotto_talco")) Then tempRapportino.sottoTalco = False Else tempRapportino.sottoTalco = myReader("sotto_talco")
                If IsDBNull(myReader("sotto_cemento")) Then tempRapportino.sottoCemento = False Else tempRapportino.sottoCemento = myReader("sotto_cemento")
                tempRapportino.dettaglioTurno = myReader("dettaglio_turno")
                If IsDBNull(myReader("sabato")) Then tempRapportino.sabato = False Else tempRapportino.sabato = myReader("sabato")
                If Not IsDBNull(myReader("metri_scavo")) Then tempRapportino.metriRampa = myReader("metri_scavo") Else tempRapportino.metriRampa = 0
                If Not IsDBNull(myReader("bianco")) Then tempRapportino.bianco = myReader("bianco") Else tempRapportino.bianco = 0
                If Not IsDBNull(myReader("grigio")) Then tempRapportino.grigio = myReader("grigio") Else tempRapportino.grigio = 0
                If Not IsDBNull(myReader("doc")) Then tempRapportino.doc = myReader("doc") Else tempRapportino.doc = 0
                If Not IsDBNull(myReader("sterile")) Then tempRapportino.sterile = myReader("sterile") Else tempRapportino.sterile = 0
                If Not IsDBNull(myReader("tonnellate")) Then tempRapportino.tonnellate = myReader("tonnellate") Else tempRapportino.tonnellate = 0
                If Not IsDBNull(myReader("effettuato_avanzamento")) Then tempRapportino.effettuatoAvanzamento = myReader("effettuato_avanzamento") Else tempRapportino.effettuatoAvanzamento = False
                ' Grigio counts only the share given by coefficiente, read as a percentage.
                ' Example: bianco 10, doc 2, grigio 5, tonnellate 3 and coefficiente 40 give 30 +
                ' 6 + 5*3*40/100 = 42. FormatNumber rounds this to two decimals as a string, which
                ' is converted back to Double.
                tempRapportino.totProduzione = FormatNumber((tempRapportino.bianco * tempRapportino.tonnellate) + (tempRapportino.doc * tempRapportino.tonnellate) + (tempRapportino.grigio * tempRapportino.tonnellate * tempRapportino.coefficiente / 100), 2)
                tempRapportino.totSterile = FormatNumber(tempRapportino.sterile * tempRapportino.tonnellate, 2)
                chiave = tempRapportino.id
                ' When a report id was already seen with another tonnage, the new row's totals are
                ' added to the stored ones. For example, 42 from the first row plus 18 from this
                ' one stores 60. All other fields, including bianco, grigio, doc, sterile and
                ' tonnellate, keep only the latest row's values.
                If dati.ContainsKey(chiave) Then
                    Dim totProduzione, totSterile As Double
                    totProduzione = tempRapportino.totProduzione
                    totSterile = tempRapportino.totSterile
                    With CType(dati(chiave), rapportino)
                        tempRapportino.totProduzione = totProduzione + .totProduzione
                        tempRapportino.totSterile = totSterile + .totSterile
                    End With
                End If
                dati(chiave) = tempRapportino
            End While
            myReader.Close()
            utility.ChiudiConnessione()
            Return dati
        Catch ex As Exception
            ' myReader is Nothing if LeggiDati failed, so it is closed only when it exists and is
            ' open. The connection is closed on both the success path and the error path.
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati rapportini. " & ex.Message)
        End Try
    End Function
End Class
