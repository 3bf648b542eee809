Imports System.Data.SqlClient
''' <summary>
''' Every method opens and closes the connection through utility and reads with a SqlDataReader.
''' Failures are rethrown as a plain Exception that carries only the original message.
''' </summary>
Public Class StatistichePersonale

    ''' <summary>
    ''' Totals and per-status breakdown of attendance rows for one period, filled by
    ''' getDatiAssenteismo.
    ''' </summary>
    Public Structure Assenteismo
        Dim presenti As Integer
        Dim assenti As Integer
        Dim dettaglioPresenti As List(Of dettaglioStato)
        Dim dettaglioAssenti As List(Of dettaglioStato)
    End Structure
    ''' <summary>
    ''' One breakdown line: either a status description or the fixed label CAPOTURNO, with its row
    ''' count.
    ''' </summary>
    Public Structure dettaglioStato
        Dim dettaglio As String
        Dim numero As Integer
    End Structure
    ' Struttura per contenere i dettagli delle giornate di operai in un sottcantiere
    Public Structure dettaglioGiornate
        ''' <summary>
        ''' Values are worker-days, meaning summed hours divided by 8 in the queries. The tot fields
        ''' add only the nord, sud, EstSud and EstNord fields. estSottoTalco and estSottoCemento are
        ''' filled only by getGiornateOperaiEstrazione and stay outside every total.
        ''' </summary>
        Dim nordSottoTalco As Double
        Dim nordSottoCemento As Double
        Dim sudSottoTalco As Double
        Dim sudSottoCemento As Double
        Dim EstSudSottoTalco As Double
        Dim EstSudSottoCemento As Double
        Dim EstNordSottoTalco As Double
        Dim EstNordSottoCemento As Double
        Dim estSottoTalco As Double
        Dim estSottoCemento As Double
        Dim totSottoTalco As Double
        Dim totSottoCemento As Double
        Dim totale As Double
    End Structure
    ''' <summary>
    ''' media is the whole-number average of the numPresenti values in dettaglio. dettaglio holds
    ''' one entry per date that had at least one row in the production state.
    ''' </summary>
    Public Structure PresentiProduzione
        Dim media As Integer
        Dim dettaglio As List(Of dettaglioPresentiProduzione)
    End Structure
    Public Structure dettaglioPresentiProduzione
        Dim data As DateTime
        Dim numPresenti As Integer
    End Structure
    ''' <summary>
    ''' Status id compared with stato_presenza.id_stato in getDatiAssenteismo and with
    ''' presenza.stato in getPresentiProduzione.
    ''' </summary>
    Private Const statoPresenteProduzione As Integer = 0

#Region "Public Function"
    ''' <summary>
    ''' Carica il numero di presenti, assenti e relativi dettagli nell'intervallo indicato
    ''' </summary>
    ''' <param name="dataInizio">Data di inizio periodo richiesto</param>
    ''' <param name="dataFine">Data di fine periodo richiesto</param>
    ''' <param name="escludiSabati">Facoltativo, se non indicato, conta anche i sabati nella statistica</param>
    ''' <returns>Restituisce una struttura Assenteismo valorizzata per le date indicate</returns>
    ''' <remarks>Sottrae capiturno inseriti erroneamente in assenti</remarks>
    Public Function getDatiAssenteismo(ByVal dataInizio As Date, ByVal dataFine As Date, Optional ByVal escludiSabati As Boolean = False) As Assenteismo
        Dim datiAssenteismo As New Assenteismo
        ' dettaglioStato is a Structure, so each Add stores a copy. This single variable can
        ' therefore be refilled for every row without altering entries already in the lists.
        Dim dettaglio As dettaglioStato = Nothing
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim numCapiturnoSuAssenti As Integer = 0

        ' Inizializzazione delle liste e dei numeri
        datiAssenteismo.assenti = 0
        datiAssenteismo.presenti = 0
        datiAssenteismo.dettaglioAssenti = New List(Of dettaglioStato)
        datiAssenteismo.dettaglioPresenti = New List(Of dettaglioStato)

        ' Cerco i capilavorazione fra gli assenti
        SQL = "select data, turno, count(*) as num from presenza p1 "
        SQL = SQL & "where data >= '" & utility.RestituisciData(dataInizio, True)
        SQL = SQL & "' and data <= '" & utility.RestituisciData(dataFine, True) & "' "
        ' Se vogliamo escludere i sabati
        If escludiSabati Then
            ' The value of datepart(DW) depends on the session's DATEFIRST setting. With Monday as
            ' day 1, values under 6 keep Monday to Friday; with Sunday as day 1, they keep Sunday
            ' to Thursday.
            SQL = SQL & "and datepart(DW, data) < 6 "
        End If
        ' Inseriti solo i capiturno come previsto
        SQL = SQL & "and (select count(*) "
        SQL = SQL & "from presenza as p2 "
        SQL = SQL & "inner join stato_presenza as sp on p2.stato = sp.id_stato "
        SQL = SQL & "where p2.data = p1.data and p2.turno = p1.turno and sp.sostituzione_capoturno = 1) = 0 "
        ' Sottraggo eventuali sabati dove non sono segnate le presenze dei 2 turni
        SQL = SQL & "and primo_turno_sabato = 0 and secondo_turno_sabato = 0 "
        SQL = SQL & "group by data, turno"
        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                ' Each qualifying shift adds exactly 1, however many rows it has. A shift with 5
                ' rows and no substitute status adds 1, while a shift with a single row adds
                ' nothing.
                If objRead!num > 1 Then
                    numCapiturnoSuAssenti += 1
                End If
            Loop
            ' Inserisco nel dettaglio la quantità di capiturno da sottrarre su assenti
            dettaglio = New dettaglioStato
            dettaglio.dettaglio = "CAPOTURNO"
            dettaglio.numero = numCapiturnoSuAssenti
            datiAssenteismo.dettaglioPresenti.Add(dettaglio)
            objRead.Close()
            utility.ChiudiConnessione()

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel contare i capiturno da rimuovere. " & ex.Message)
        End Try

        ' Conto presenti e assenti e carico il dettaglio
        ' Sottraggo eventuali sabati dove non sono segnate le presenze dei 2 turni
        SQL = "select sp.id_stato, sp.descrizione, sp.presente, count(*) as numero "
        SQL = SQL & "from presenza as p, stato_presenza as sp "
        SQL = SQL & "where p.stato = sp.id_stato "
        SQL = SQL & "and data >= '" & utility.RestituisciData(dataInizio, True)
        SQL = SQL & "' and data <= '" & utility.RestituisciData(dataFine, True) & "' "
        If escludiSabati Then
            SQL = SQL & "and datepart(DW, data) < 6 "
        End If
        ' These are the same exclusions as in the first query, so both queries work on the same
        ' presenza rows.
        SQL = SQL & "and primo_turno_sabato = 0 and secondo_turno_sabato = 0 "
        SQL = SQL & "group by sp.id_stato, sp.descrizione, sp.presente"

        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                dettaglio.dettaglio = objRead!descrizione
                dettaglio.numero = CInt(objRead!numero)
                If CBool(objRead!presente) Then
                    ' Only the production status absorbs the capoturno correction; other present
                    ' statuses are listed unchanged.
                    If objRead!id_stato = statoPresenteProduzione Then
                        ' Aggiungo il numero dettaglio alla lista dei PRESENTI e incremento il numero di presenti
                        datiAssenteismo.presenti += objRead!numero
                        ' Sottraggo CAPOTURNO rimosso precedentemente
                        dettaglio.numero = dettaglio.numero - numCapiturnoSuAssenti
                        ' The presenti total keeps the full count, so the CAPOTURNO line plus this
                        ' reduced line add back to numero. For example, numero 40 with 3 shifts
                        ' found gives CAPOTURNO 3, 37 here and 40 in presenti.
                        datiAssenteismo.dettaglioPresenti.Add(dettaglio)
                    Else
                        datiAssenteismo.presenti += objRead!numero
                        ' Aggiungo il numero dettaglio alla lista dei PRESENTI e incremento il numero di presenti
                        datiAssenteismo.dettaglioPresenti.Add(dettaglio)
                    End If

                Else
                    ' Aggiungo il numero dettaglio alla lista degli ASSENTI e incremento il numero di assenti
                    datiAssenteismo.assenti += objRead!numero
                    ' Absent statuses are listed exactly as read, with no capoturno correction.
                    datiAssenteismo.dettaglioAssenti.Add(dettaglio)
                End If
            Loop
            objRead.Close()
            utility.ChiudiConnessione()
            Return datiAssenteismo
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento statistiche assenteismo. " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Restituisce le giornate operai lavorate in un periodo di scavo rampe nei vari sottocantieri
    ''' </summary>
    ''' <param name="dataInizio">Data di inizio da analizzare</param>
    ''' <param name="dataFine">Data di fine da analizzare</param>
    ''' <returns>struttura dettaglioGiornate contenente le giornate lavorate nei vari sottocantieri</returns>
    ''' <remarks>Il filtro è fatto su date non su mesi</remarks>
    Public Function getGiornateOperaiScavo(ByVal dataInizio As Date, ByVal dataFine As Date) As dettaglioGiornate
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim dettaglioGiornate As New dettaglioGiornate
        ' Inizializzo a zero i numeri di giornate
        dettaglioGiornate.nordSottoTalco = 0
        dettaglioGiornate.nordSottoCemento = 0
        dettaglioGiornate.EstSudSottoCemento = 0
        dettaglioGiornate.EstSudSottoTalco = 0
        dettaglioGiornate.EstNordSottoCemento = 0
        dettaglioGiornate.EstNordSottoTalco = 0
        dettaglioGiornate.sudSottoTalco = 0
        dettaglioGiornate.sudSottoCemento = 0

        ' If ore is an integer column, SQL Server divides integer by integer and drops the
        ' remainder for each group. For example, 20 hours give 2 worker-days, not 2.5.
        SQL = "select sum(ore)/8 as ore , ca.zona, sotto_talco, sotto_cemento "
        SQL = SQL & "from cdc_operai as c, rapportino as r, lavoro as l, cantiere as ca "
        SQL = SQL & "where c.rapportino = r.id "
        SQL = SQL & "and ca.id = r.cantiere "
        SQL = SQL & "and r.lavoro = l.id "
        ' The type filters are independent, so a lavoro flagged for several types is counted by
        ' each matching method, and results of different methods can overlap.
        SQL = SQL & "and l.rampe = 1 "
        SQL = SQL & "and r.data >= '" & utility.RestituisciData(dataInizio, False)
        SQL = SQL & "' and r.data <= '" & utility.RestituisciData(dataFine, False) & "' "
        SQL = SQL & "group by ca.zona, sotto_talco, sotto_cemento"

        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                ' Only zona 0, 1, 3 and 4 are counted. Rows of any other zona fall through and
                ' appear in no field or total.
                Select Case objRead!zona
                    Case 0
                        ' Lato nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.nordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.nordSottoCemento += objRead(0)
                        End If
                    Case 1
                        ' Lato sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.sudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.sudSottoCemento += objRead(0)
                        End If
                    Case 3
                        ' Lato est sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstSudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstSudSottoCemento += objRead(0)
                        End If
                    Case 4
                        ' Lato est nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstNordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstNordSottoCemento += objRead(0)
                        End If
                End Select
            Loop
            objRead.Close()
            utility.ChiudiConnessione()
            ' Sommo i totali
            dettaglioGiornate.totSottoCemento = dettaglioGiornate.nordSottoCemento + dettaglioGiornate.sudSottoCemento + dettaglioGiornate.EstSudSottoCemento + dettaglioGiornate.EstNordSottoCemento
            dettaglioGiornate.totSottoTalco = dettaglioGiornate.nordSottoTalco + dettaglioGiornate.sudSottoTalco + dettaglioGiornate.EstSudSottoTalco + dettaglioGiornate.EstNordSottoTalco
            dettaglioGiornate.totale = dettaglioGiornate.totSottoCemento + dettaglioGiornate.totSottoTalco

            Return dettaglioGiornate
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo giornate operai in scavo rampe. " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Restituisce le giornate operai lavorate in un periodo di esplorazione nei vari sottocantieri
    ''' </summary>
    ''' <param name="dataInizio">Data di inizio da analizzare</param>
    ''' <param name="dataFine">Data di fine da analizzare</param>
    ''' <returns>struttura dettaglioGiornate contenente le giornate lavorate nei vari sottocantieri</returns>
    ''' <remarks></remarks>
    Public Function getGiornateOperaiEsplorazione(ByVal dataInizio As Date, ByVal dataFine As Date) As dettaglioGiornate
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim dettaglioGiornate As New dettaglioGiornate
        ' Inizializzo a zero i numeri di giornate
        dettaglioGiornate.nordSottoTalco = 0
        dettaglioGiornate.nordSottoCemento = 0
        dettaglioGiornate.sudSottoTalco = 0
        dettaglioGiornate.sudSottoCemento = 0


        SQL = "select sum(ore)/8 as ore , ca.zona, sotto_talco, sotto_cemento "
        SQL = SQL & "from cdc_operai as c, rapportino as r, lavoro as l, cantiere as ca "
        SQL = SQL & "where c.rapportino = r.id "
        SQL = SQL & "and ca.id = r.cantiere "
        SQL = SQL & "and r.lavoro = l.id "
        SQL = SQL & "and l.esplorazione = 1 "
        SQL = SQL & "and r.data >= '" & utility.RestituisciData(dataInizio, False)
        SQL = SQL & "' and r.data <= '" & utility.RestituisciData(dataFine, False) & "' "
        SQL = SQL & "group by ca.zona, sotto_talco, sotto_cemento"

        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                ' Same zone and soil mapping as getGiornateOperaiScavo.
                Select Case objRead!zona
                    Case 0
                        ' Lato nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.nordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.nordSottoCemento += objRead(0)
                        End If
                    Case 1
                        ' Lato sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.sudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.sudSottoCemento += objRead(0)
                        End If
                    Case 3
                        ' Lato est sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstSudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstSudSottoCemento += objRead(0)
                        End If
                    Case 4
                        ' Lato est nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstNordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstNordSottoCemento += objRead(0)
                        End If
                End Select
            Loop
            objRead.Close()
            utility.ChiudiConnessione()
            ' Sommo i totali
            dettaglioGiornate.totSottoCemento = dettaglioGiornate.nordSottoCemento + dettaglioGiornate.sudSottoCemento + dettaglioGiornate.EstSudSottoCemento + dettaglioGiornate.EstNordSottoCemento
            dettaglioGiornate.totSottoTalco = dettaglioGiornate.nordSottoTalco + dettaglioGiornate.sudSottoTalco + dettaglioGiornate.EstSudSottoTalco + dettaglioGiornate.EstNordSottoTalco
            dettaglioGiornate.totale = dettaglioGiornate.totSottoCemento + dettaglioGiornate.totSottoTalco

            Return dettaglioGiornate
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo giornate operai in scavo rampe. " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Restituisce le giornate operai lavorate in un periodo di ripiena nei vari sottocantieri
    ''' </summary>
    ''' <param name="dataInizio">Data di inizio da analizzare</param>
    ''' <param name="dataFine">Data di fine da analizzare</param>
    ''' <returns>struttura dettaglioGiornate contenente le giornate lavorate nei vari sottocantieri</returns>
    ''' <remarks></remarks>
    Public Function getGiornateOperaiRipiena(ByVal dataInizio As Date, ByVal dataFine As Date, Optional ByVal idLivello As Integer = -1) As dettaglioGiornate
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim dettaglioGiornate As New dettaglioGiornate
        ' Inizializzo a zero i numeri di giornate
        dettaglioGiornate.nordSottoTalco = 0
        dettaglioGiornate.nordSottoCemento = 0
        dettaglioGiornate.sudSottoTalco = 0
        dettaglioGiornate.sudSottoCemento = 0
        dettaglioGiornate.EstSudSottoTalco = 0
        dettaglioGiornate.EstSudSottoCemento = 0
        dettaglioGiornate.EstNordSottoTalco = 0
        dettaglioGiornate.EstNordSottoCemento = 0

        SQL = "select sum(ore)/8 as ore , ca.zona, sotto_talco, sotto_cemento "
        SQL = SQL & "from cdc_operai as c, rapportino as r, lavoro as l, cantiere as ca "
        SQL = SQL & "where c.rapportino = r.id "
        SQL = SQL & "and ca.id = r.cantiere "
        SQL = SQL & "and r.lavoro = l.id "
        SQL = SQL & "and l.ripiena = 1 "
        ' Aggiunta livello se richiesto
        If idLivello <> -1 Then
            SQL = SQL & "and ca.livello = " & idLivello & " "
        End If

        SQL = SQL & "and r.data >= '" & utility.RestituisciData(dataInizio, False)
        SQL = SQL & "' and r.data <= '" & utility.RestituisciData(dataFine, False) & "' "
        SQL = SQL & "group by ca.zona, sotto_talco, sotto_cemento"

        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                Select Case objRead!zona
                    Case 0
                        ' Lato nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.nordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.nordSottoCemento += objRead(0)
                        End If
                    Case 1
                        ' Lato sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.sudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.sudSottoCemento += objRead(0)
                        End If
                    Case 3
                        ' Lato est sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstSudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstSudSottoCemento += objRead(0)
                        End If
                    Case 4
                        ' Lato est nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstNordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstNordSottoCemento += objRead(0)
                        End If
                End Select
            Loop
            objRead.Close()
            utility.ChiudiConnessione()
            ' Sommo i totali
            dettaglioGiornate.totSottoCemento = dettaglioGiornate.nordSottoCemento + dettaglioGiornate.sudSottoCemento + dettaglioGiornate.EstSudSottoCemento + dettaglioGiornate.EstNordSottoCemento
            dettaglioGiornate.totSottoTalco = dettaglioGiornate.nordSottoTalco + dettaglioGiornate.sudSottoTalco + dettaglioGiornate.EstSudSottoTalco + dettaglioGiornate.EstNordSottoTalco
            dettaglioGiornate.totale = dettaglioGiornate.totSottoCemento + dettaglioGiornate.totSottoTalco

            Return dettaglioGiornate
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo giornate operai in ripiena. " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Restituisce le giornate operai lavorate in un periodo di battuti nei vari sottocantieri
    ''' </summary>
    ''' <param name="dataInizio">Data di inizio da analizzare</param>
    ''' <param name="dataFine">Data di fine da analizzare</param>
    ''' <returns>struttura dettaglioGiornate contenente le giornate lavorate nei vari sottocantieri</returns>
    ''' <remarks> Si determina la competenza del sottocantiere per i sottocantieri quiescenza e rientro.
    ''' Il filtro è fatto su date non su mesi
    ''' </remarks>
    Public Function getGiornateOperaiBattuti(ByVal dataInizio As Date, ByVal dataFine As Date, Optional ByVal idLivello As Integer = -1) As dettaglioGiornate
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim dettaglioGiornate As New dettaglioGiornate
        ' Inizializzo a zero i numeri di giornate
        dettaglioGiornate.nordSottoTalco = 0
        dettaglioGiornate.nordSottoCemento = 0
        dettaglioGiornate.sudSottoTalco = 0
        dettaglioGiornate.sudSottoCemento = 0

        SQL = "select sum(ore)/8 as ore , ca.zona, sotto_talco, sotto_cemento "
        SQL = SQL & "from cdc_operai as c, rapportino as r, lavoro as l, cantiere as ca "
        SQL = SQL & "where c.rapportino = r.id "
        SQL = SQL & "and ca.id = r.cantiere "
        SQL = SQL & "and r.lavoro = l.id "
        SQL = SQL & "and l.battuti = 1 "
        ' Aggiunta livello se richiesto
        If idLivello <> -1 Then
            SQL = SQL & "and ca.livello = " & idLivello & " "
        End If

        SQL = SQL & "and r.data >= '" & utility.RestituisciData(dataInizio, False)
        SQL = SQL & "' and r.data <= '" & utility.RestituisciData(dataFine, False) & "' "
        SQL = SQL & "group by ca.zona, sotto_talco, sotto_cemento"

        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                ' Only zona 0 and 1 are read here, so work in the est zones is left out of every
                ' field and total of this result.
                Select Case objRead!zona
                    Case 0
                        ' Lato nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.nordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.nordSottoCemento += objRead(0)
                        End If
                    Case 1
                        ' Lato sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.sudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.sudSottoCemento += objRead(0)
                        End If
                End Select
            Loop
            objRead.Close()
            utility.ChiudiConnessione()
            ' Sommo i totali
            dettaglioGiornate.totSottoCemento = dettaglioGiornate.nordSottoCemento + dettaglioGiornate.sudSottoCemento
            dettaglioGiornate.totSottoTalco = dettaglioGiornate.nordSottoTalco + dettaglioGiornate.sudSottoTalco
            dettaglioGiornate.totale = dettaglioGiornate.totSottoCemento + dettaglioGiornate.totSottoTalco

            Return dettaglioGiornate
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo giornate operai in ripiena. " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Restituisce le giornate operai lavorate in un periodo di estrazione nei vari sottocantieri
    ''' </summary>
    ''' <param name="dataInizio">Data di inizio da analizzare</param>
    ''' <param name="dataFine">Data di fine da analizzare</param>
    ''' <returns>struttura dettaglioGiornate contenente le giornate lavorate nei vari sottocantieri</returns>
    ''' <remarks> Si determina la competenza del sottocantiere per i sottocantieri quiescenza e rientro.
    ''' Il filtro è fatto su date non su mesi
    ''' </remarks>
    Public Function getGiornateOperaiEstrazione(ByVal dataInizio As Date, ByVal dataFine As Date, Optional ByVal idLivello As Integer = -1) As dettaglioGiornate
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim dettaglioGiornate As New dettaglioGiornate
        ' Inizializzo a zero i numeri di giornate
        dettaglioGiornate.nordSottoTalco = 0
        dettaglioGiornate.nordSottoCemento = 0
        dettaglioGiornate.sudSottoTalco = 0
        dettaglioGiornate.sudSottoCemento = 0
        dettaglioGiornate.estSottoTalco = 0
        dettaglioGiornate.estSottoCemento = 0
        dettaglioGiornate.EstSudSottoTalco = 0
        dettaglioGiornate.EstSudSottoCemento = 0
        dettaglioGiornate.EstNordSottoTalco = 0
        dettaglioGiornate.EstNordSottoCemento = 0

        ' Grouping also by livello splits one zone into several rows, one per level, and the zone
        ' fields add them back together.
        SQL = "select sum(ore)/8 as ore, ca.zona, ca.livello, sotto_talco, sotto_cemento "
        SQL = SQL & "from cdc_operai as c, rapportino as r, lavoro as l, cantiere as ca "
        SQL = SQL & "where c.rapportino = r.id "
        SQL = SQL & "and ca.id = r.cantiere "
        ' Aggiunta livello se richiesto
        If idLivello <> -1 Then
            SQL = SQL & "and ca.livello = " & idLivello & " "
        End If
        SQL = SQL & "and r.lavoro = l.id "
        SQL = SQL & "and l.coltivazione = 1 "

        SQL = SQL & "and r.data >= '" & utility.RestituisciData(dataInizio, True)
        SQL = SQL & "' and r.data <= '" & utility.RestituisciData(dataFine, True) & "' "
        SQL = SQL & "group by ca.zona, sotto_talco, sotto_cemento, livello"

        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                Select Case objRead!zona
                    Case 0
                        ' Lato nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.nordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.nordSottoCemento += objRead(0)
                        End If
                    Case 1
                        ' Lato sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.sudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.sudSottoCemento += objRead(0)
                        End If
                    Case 3
                        ' Lato est sud
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstSudSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstSudSottoCemento += objRead(0)
                        End If
                    Case 4
                        ' Lato est nord
                        If CBool(objRead!sotto_talco) Then
                            dettaglioGiornate.EstNordSottoTalco += objRead(0)
                        Else
                            dettaglioGiornate.EstNordSottoCemento += objRead(0)
                        End If
                End Select
                ' Se livello è uguale a 2 allora sommo anche al totale dell'estrazione
                If objRead!livello = 2 Then
                    If CBool(objRead!sotto_talco) Then
                        dettaglioGiornate.estSottoTalco += objRead(0)
                    Else
                        dettaglioGiornate.estSottoCemento += objRead(0)
                    End If
                End If
            Loop
            objRead.Close()
            utility.ChiudiConnessione()
            ' Sommo i totali
            dettaglioGiornate.totSottoCemento = dettaglioGiornate.nordSottoCemento + dettaglioGiornate.sudSottoCemento + dettaglioGiornate.EstSudSottoCemento + dettaglioGiornate.EstNordSottoCemento
            dettaglioGiornate.totSottoTalco = dettaglioGiornate.nordSottoTalco + dettaglioGiornate.sudSottoTalco + dettaglioGiornate.EstSudSottoTalco + dettaglioGiornate.EstNordSottoTalco
            dettaglioGiornate.totale = dettaglioGiornate.totSottoTalco + dettaglioGiornate.totSottoCemento

            Return dettaglioGiornate
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo giornate operai in estrazione. " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Calcola la media dei presenti in produzione nel periodo indicato
    ''' </summary>
    ''' <param name="dataInizio">Data inizio periodo</param>
    ''' <param name="dataFine">Data fine periodo</param>
    ''' <returns>la struttura PresentiProduzione contenente la media e il dettaglio delle persone nelle date</returns>
    ''' <remarks></remarks>
    Public Function getPresentiProduzione(ByVal dataInizio As Date, ByVal dataFine As Date) As PresentiProduzione
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim datiPresenti As New PresentiProduzione
        Dim newDettaglio As dettaglioPresentiProduzione
        Dim totPresenti As Integer = 0
        Dim contaggiornate As Integer = 0

        datiPresenti.dettaglio = New List(Of dettaglioPresentiProduzione)

        ' Days with no row in the production state produce no result row, so the average is taken
        ' over days with attendance, not over calendar days.
        SQL = "select data, count(*) as presenti "
        SQL = SQL & "from presenza "
        SQL = SQL & "where data >= '" & utility.RestituisciData(dataInizio, False)
        SQL = SQL & "' and data <= '" & utility.RestituisciData(dataFine, False)
        SQL = SQL & "' and stato = " & statoPresenteProduzione
        SQL = SQL & " group by data"

        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            Do While objRead.Read
                ' newDettaglio is a Structure, so each Add stores a copy and refilling it for the
                ' next row leaves stored entries unchanged.
                newDettaglio.data = objRead!data
                newDettaglio.numPresenti = CInt(objRead!presenti)
                totPresenti = totPresenti + newDettaglio.numPresenti
                contaggiornate = contaggiornate + 1
                datiPresenti.dettaglio.Add(newDettaglio)
            Loop
            objRead.Close()
            utility.ChiudiConnessione()

            ' Int floors the Double quotient: 10, 11 and 11 present on three days give 32 / 3 =
            ' 10.67 and media 10. With no day found, media stays 0 and dettaglio is empty.
            If contaggiornate > 0 Then datiPresenti.media = CInt(Int(totPresenti / contaggiornate))
            Return datiPresenti
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo presenti nel periodo richiesto. " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Restituisce il numero di operai e capiturno attivi
    ''' </summary>
    ''' <returns>Ritorna un intero</returns>
    ''' <remarks> Il capiturno è considerato un operaio quando ricopre questo ruolo. 
    ''' In generale il numero di operai è formato dai capiturno + 3 (ASPO-MACCHINISTA-AUTISTI).
    ''' </remarks>
    Public Function getNumOperaiECapiturno() As Integer
        Dim SQL As String
        Dim objRead As SqlDataReader
        Dim num As Double
        SQL = "select count(*) "
        SQL = SQL & "from operaio, turno "
        SQL = SQL & "where operaio.attivo = 1 "
        ' The join drops operai whose turno has no matching row in turno, so those workers are not
        ' counted.
        SQL = SQL & "and operaio.turno = turno.id "
        SQL = SQL & "and operaio.visibile_capiturno = 1 "
        SQL = SQL & "and operaio.attivo = 1"
        Try
            utility.ApriConnessione()
            objRead = utility.LeggiDati(SQL)
            ' count(*) without group by always returns exactly one row, with 0 when nothing
            ' matches, so this Read always finds a row.
            objRead.Read()
            ' Leggo il numero di presenti fra capiturno e operai ordinari
            If IsDBNull(objRead(0)) Then
                num = 0
            Else
                num = CDbl((objRead(0)))
            End If
            objRead.Close()
            utility.ChiudiConnessione()
            Return CInt(num)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento numero operai. " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Restituisce il numero di operai esclusi i capiturno
    ''' </summary>
    ''' <returns>Ritorna un intero</returns>
    ''' <remarks> Per determinare il numero di operai esclusi i capiturno si sottraggono 3 dal numero di operai COMPRESI 
    ''' i capiturno che sono considerati anche operai. Il capiturno è considerato un operaio quando ricopre questo ruolo. 
    ''' In generale il numero di operai è formato dai capiturno + 3 (ASPO-MACCHINISTA-AUTISTI).
    ''' Il metodo effettua le due lettura nelle tabelle in base 
    ''' al campo "visibile_capiturno" per sommare i 3 operai
    ''' </remarks>
    Public Function getNumSoloOperai() As Integer
        Dim num As Integer
        Try
            ' A fixed 3 is subtracted with no lower bound. A count of 13 from
            ' getNumOperaiECapiturno gives 10, and a count below 3 gives a negative result.
            num = getNumOperaiECapiturno() - 3
            Return num
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
#End Region
End Class
