' Reads and writes the daily rows of the trasportato table. Each row holds production, transported
' quantity and stock for four zones (nord, sud, estsud, estnord), plus a fisso flag. Every query
' is built by string concatenation, with dates formatted by utility.RestituisciData and numbers by
' utility.ConvertiAPunto. Reads go through utility.ApriConnessione, LeggiDati and
' ChiudiConnessione, and writes go through utility.EseguiSql. RicalcolaStock ties the methods
' together: it starts from the stock of the last fixed row, adds missing rows for days that had
' production, and then recomputes later stocks day by day, saving changed rows through
' ModificaRecord.
Imports System.Data.SqlClient
Public Class Trasportato

    ''' <summary>
    ''' Hashtable filled and returned by LeggiDati, keyed by giorno. The same instance is cleared on
    ''' every call, so a caller still holding an earlier result sees it emptied and refilled.
    ''' </summary>
    Private datiLetti As Hashtable

    Sub New()
        datiLetti = New Hashtable
    End Sub

    ''' <summary>
    ''' One row of trasportato. The field order per zone (prod, trasp, stock) and the zone order
    ''' nord, sud, estsud, estnord match the positional column order that InserisciRecord relies on.
    ''' </summary>
    Public Structure RecordTrasportato
        Dim id As Integer
        Dim giorno As Date
        Dim prodNord As Double
        Dim traspNord As Double
        Dim stockNord As Double
        Dim prodSud As Double
        Dim traspSud As Double
        Dim stockSud As Double
        Dim prodEstSud As Double
        Dim traspEstSud As Double
        Dim stockEstSud As Double
        Dim prodEstNord As Double
        Dim traspEstNord As Double
        Dim stockEstNord As Double
        Dim fisso As Boolean
    End Structure

    ''' <summary>
    ''' Period totals: the trasp fields are sums over the period, while the stock fields hold the
    ''' values of the last day read.
    ''' </summary>
    Public Structure totaliTrasportato
        Dim traspNord As Double
        Dim traspSud As Double
        Dim traspEstSud As Double
        Dim traspEstNord As Double
        Dim traspTot As Double
        Dim stockNord As Double
        Dim stockSud As Double
        Dim stockEstSud As Double
        Dim stockEstNord As Double
        Dim stockTot As Double
    End Structure

    ''' <summary>
    ''' Returns max(id) + 1, or 1 when the table is empty. For example, a maximum of 41 gives 42. It
    ''' opens and closes the connection itself, which is why RicalcolaStock calls it only after
    ''' closing its own reader.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim id As Integer = 1
        Dim Sql As String = "select max(id) from trasportato"
        Dim Dati As SqlDataReader
        Try
            utility.ApriConnessione()
            Dati = utility.LeggiDati(Sql)
            ' max over an empty table returns one NULL row, so the IsDBNull check keeps id at 1.
            If Dati.Read And Not IsDBNull(Dati.Item(0)) Then
                ' Item returns an Object, so the addition is late-bound and the result is
                ' converted to Integer.
                id = Dati.Item(0) + 1
            End If
            Dati.Close()
            utility.ChiudiConnessione()
            Return id
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Both date bounds are inclusive, and rows come in giorno order. Example: three days with
    ''' traspNord 3, 4, 5 and stockNord 10, 12, 8 give traspNord 12 and stockNord 8. An empty range
    ''' returns all zeros.
    ''' </summary>
    Public Function TotaleTrasportato(ByVal dataInizio As Date, ByVal dataFine As Date) As totaliTrasportato

        Dim Sql As String
        Dim totale As totaliTrasportato
        Dim tempRecord As RecordTrasportato
        Dim Dati As SqlDataReader

        'costruzione della query in base ai parametri passati alla funzione
        Sql = "select * from trasportato where giorno <= '" + utility.RestituisciData(dataFine, True)
        Sql += "' and giorno >= '" + utility.RestituisciData(dataInizio, True) + "' order by giorno"

        Try

            utility.ApriConnessione()

            Dati = utility.LeggiDati(Sql)

            While Dati.Read
                ' Setting the reused structure to Nothing zeroes every field before the row is
                ' copied in.
                tempRecord = Nothing
                ' The nord and sud columns are assigned directly, so a NULL there makes the
                ' conversion fail and the call raise the wrapped exception. The est columns go
                ' through convertdouble and become 0 when NULL.
                tempRecord.prodNord = Dati.Item("prod_nord")
                tempRecord.prodSud = Dati.Item("prod_sud")
                tempRecord.prodEstSud = convertdouble(Dati.Item("prod_estsud"))
                tempRecord.prodEstNord = convertdouble(Dati.Item("prod_estnord"))
                tempRecord.traspNord = Dati.Item("trasp_nord")
                tempRecord.traspSud = Dati.Item("trasp_sud")
                tempRecord.traspEstSud = convertdouble(Dati.Item("trasp_estsud"))
                tempRecord.traspEstNord = convertdouble(Dati.Item("trasp_estnord"))
                tempRecord.stockNord = Dati.Item("stock_nord")
                tempRecord.stockSud = Dati.Item("stock_sud")
                tempRecord.stockEstSud = convertdouble(Dati.Item("stock_estsud"))
                tempRecord.stockEstNord = convertdouble(Dati.Item("stock_estnord"))
                ' A NULL fisso is read as False.
                If IsDBNull(Dati.Item("fisso")) Then
                    tempRecord.fisso = False
                Else
                    tempRecord.fisso = Dati.Item("fisso")
                End If

                ' Stock is overwritten rather than added, so after the ordered loop it holds the
                ' last day's values.
                totale.stockNord = tempRecord.stockNord
                totale.stockSud = tempRecord.stockSud
                totale.stockEstSud = tempRecord.stockEstSud
                totale.stockEstNord = tempRecord.stockEstNord
                totale.traspNord += tempRecord.traspNord
                totale.traspSud += tempRecord.traspSud
                totale.traspEstSud += tempRecord.traspEstSud
                totale.traspEstNord += tempRecord.traspEstNord

            End While

            ' The grand totals are computed once, from the four zone values left after the loop.
            totale.stockTot = totale.stockNord + totale.stockSud + totale.stockEstSud + totale.stockEstNord
            totale.traspTot = totale.traspNord + totale.traspSud + totale.traspEstSud + totale.traspEstNord


            Dati.Close()
            utility.ChiudiConnessione()

            Return totale

        Catch ex As Exception
            Throw New Exception("Errore caricamento dati trasportato. " + ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows whose giorno falls between the two dates, bounds included, as a Hashtable
    ''' from Date to RecordTrasportato. A Hashtable keeps no order, so callers look records up by
    ''' date rather than relying on the order by clause.
    ''' </summary>
    Public Function LeggiDati(ByVal dataInizio As Date, ByVal dataFine As Date) As Hashtable
        Dim Sql As String

        'costruzione della query in base ai parametri passati alla funzione
        datiLetti.Clear()
        Sql = "select * from trasportato where giorno <= '" + utility.RestituisciData(dataFine, True)
        Sql += "' and giorno >= '" + utility.RestituisciData(dataInizio, True) + "' order by giorno"

        Try

            utility.ApriConnessione()

            Dim Dati As SqlDataReader = utility.LeggiDati(Sql)
            While Dati.Read

                ' A fresh structure per row, so every field not set below starts at its default.
                Dim tempRecord As New RecordTrasportato

                tempRecord.id = Dati.Item("id")
                tempRecord.giorno = Dati.Item("giorno")
                tempRecord.prodNord = Dati.Item("prod_nord")
                tempRecord.prodSud = Dati.Item("prod_sud")
                tempRecord.prodEstSud = convertdouble(Dati.Item("prod_estsud"))
                tempRecord.prodEstNord = convertdouble(Dati.Item("prod_estnord"))
                tempRecord.traspNord = Dati.Item("trasp_nord")
                tempRecord.traspSud = Dati.Item("trasp_sud")
                tempRecord.traspEstSud = convertdouble(Dati.Item("trasp_estsud"))
                tempRecord.traspEstNord = convertdouble(Dati.Item("trasp_estnord"))
                tempRecord.stockNord = Dati.Item("stock_nord")
                tempRecord.stockSud = Dati.Item("stock_sud")
                tempRecord.stockEstSud = convertdouble(Dati.Item("stock_estsud"))
                tempRecord.stockEstNord = convertdouble(Dati.Item("stock_estnord"))
                If IsDBNull(Dati.Item("fisso")) Then
                    tempRecord.fisso = False
                Else
                    tempRecord.fisso = Dati.Item("fisso")
                End If

                ' Hashtable.Add throws on a repeated key, so two rows with the same giorno abort
                ' the read with the wrapped exception. Rows added before that stay in datiLetti.
                datiLetti.Add(tempRecord.giorno, tempRecord)

            End While

            Dati.Close()
            utility.ChiudiConnessione()

            Return datiLetti

        Catch ex As Exception
            Throw New Exception("Errore caricamento dati trasportato. " + ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' The insert names no columns, so the table's column order must be id, giorno, then
    ''' prod/trasp/stock for nord, sud, estsud and estnord, then fisso. The caller supplies the id.
    ''' </summary>
    Public Sub InserisciRecord(ByVal nuovoRecord As RecordTrasportato)
        'Costruzione della query per l'inserimento del nuovo record
        Dim Sql As String = "insert into trasportato values (" & nuovoRecord.id
        Sql += ", '" + utility.RestituisciData(nuovoRecord.giorno, True)
        Sql += "', " + utility.ConvertiAPunto(nuovoRecord.prodNord)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.traspNord)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.stockNord)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.prodSud)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.traspSud)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.stockSud)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.prodEstSud)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.traspEstSud)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.stockEstSud)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.prodEstNord)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.traspEstNord)
        Sql += ", " + utility.ConvertiAPunto(nuovoRecord.stockEstNord)
        ' The Boolean is stored as the literal 1 or 0.
        If nuovoRecord.fisso Then
            Sql += ", 1)"
        Else
            Sql += ", 0)"
        End If

        Try

            utility.EseguiSql(Sql)

        Catch ex As Exception
            Throw New Exception("Errore inserimento nuovo record trasportato. " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Only the id of the passed record is used to find the row to delete.
    ''' </summary>
    Public Sub EliminaRecord(ByVal tempRecord As RecordTrasportato)

        Dim SQL As String = "delete from trasportato where id = " & tempRecord.id

        Try

            utility.EseguiSql(SQL)

        Catch ex As Exception
            Throw New Exception("Errore eliminazione record trasportato. " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites every column except id from the record, including giorno and fisso. Fields the
    ''' caller left unset are therefore written as 0 or False.
    ''' </summary>
    Public Sub ModificaRecord(ByVal tempRecord As RecordTrasportato)
        Dim Sql As String
        With utility
            Sql = "update trasportato set giorno = '" + .RestituisciData(tempRecord.giorno, True)
            Sql += "', prod_nord = " + .ConvertiAPunto(tempRecord.prodNord)
            Sql += ", trasp_nord = " + .ConvertiAPunto(tempRecord.traspNord)
            Sql += ", stock_nord = " + .ConvertiAPunto(tempRecord.stockNord)
            Sql += ", prod_sud = " + .ConvertiAPunto(tempRecord.prodSud)
            Sql += ", trasp_sud = " + .ConvertiAPunto(tempRecord.traspSud)
            Sql += ", stock_sud = " + .ConvertiAPunto(tempRecord.stockSud)
            Sql += ", prod_estsud = " + .ConvertiAPunto(tempRecord.prodEstSud)
            Sql += ", trasp_estsud = " + .ConvertiAPunto(tempRecord.traspEstSud)
            Sql += ", stock_estsud = " + .ConvertiAPunto(tempRecord.stockEstSud)
            Sql += ", prod_estnord = " + .ConvertiAPunto(tempRecord.prodEstNord)
            Sql += ", trasp_estnord = " + .ConvertiAPunto(tempRecord.traspEstNord)
            Sql += ", stock_estnord = " + .ConvertiAPunto(tempRecord.stockEstNord)
            If tempRecord.fisso Then
                Sql += ", fisso = 1 "
            Else
                Sql += ", fisso = 0 "
            End If
            ' The trailing space left by the fisso clause keeps "where" separate from the previous
            ' value.
            Sql += "where id = " & tempRecord.id
        End With
        Try
            utility.EseguiSql(Sql)
        Catch ex As Exception
            Throw New Exception("Errore modifica record trasportato. " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes stocks starting from the latest row marked fisso = 1 whose giorno is strictly
    ''' before data. If there is no such row, it shows a message box and returns without changing
    ''' anything. Otherwise it inserts rows for days up to data that had production but no row. It
    ''' then walks the later non-fixed rows, setting stock = previous stock + production -
    ''' transported.
    ''' </summary>
    Public Sub RicalcolaStock(ByVal data As Date)
        Dim Sql As String
        Dim Dati As SqlDataReader
        Dim dataInizioRicalcolo As Date
        Dim movimentoSucc As RecordTrasportato
        Dim tuttiGliInserimenti As New ArrayList
        Dim tempRecord As RecordTrasportato
        Dim prod As New Produzione
        Dim totProd As Produzione.totaliProduzione
        Dim giorno As Date
        Dim prodottoPresente As Boolean
        'record dell'ultima produzione (fisso o modificato)
        Dim stockNordPrec As Double
        Dim stockSudPrec As Double
        Dim stockEstSudPrec As Double
        Dim stockEstNordPrec As Double

        'Caricamento dell'ultimo stock fisso con data inferiore rispetto a quella da modificare
        Sql = "select max(giorno) from trasportato where fisso = 1 and giorno < '" + utility.RestituisciData(data, True) + "'"

        Try

            utility.ApriConnessione()

            Dati = utility.LeggiDati(Sql)
            Dati.Read()
            'se non è stato mai fissato un record a mano viene lanciato il messaggio all'utente ed esce
            If IsDBNull(Dati.Item(0)) Then
                MsgBox("Non è stato fissato nessuno stock! Modificare almeno un inserimento indicando lo stock come fisso!", MsgBoxStyle.Exclamation, "Impossibile ricalcolare lo stock")
                Dati.Close()
                utility.ChiudiConnessione()
                Exit Sub
            End If

            dataInizioRicalcolo = Dati.Item(0)
            Dati.Close()

            'carico i dati del record trasparcella fisso per ricavare il valore di stock finale da cui riparte il calcolo
            Sql = "select stock_nord, stock_sud , stock_estsud, stock_estnord from trasportato where giorno = '" + utility.RestituisciData(dataInizioRicalcolo, True) + "'"

            Dati = utility.LeggiDati(Sql)
            Dati.Read()
            'inizializzazione delle variabili che mantengono lo stock del giorno precedente
            stockNordPrec = Dati.Item("stock_nord")
            stockSudPrec = Dati.Item("stock_sud")
            stockEstSudPrec = convertdouble(Dati.Item("stock_estsud"))
            stockEstNordPrec = convertdouble(Dati.Item("stock_estnord"))

            Dati.Close()

            'popolo la lista dei record da ricalcolare ricostruendo il dato mancante (i record vengono ricalcolati e non recuperati dal database)
            'per fare questo devo effettuare un calcolo giorno per giorno

            giorno = dataInizioRicalcolo
            ' Visits each day from the fixed row's date up to the day before data. Example: a
            ' fixed row on 1 March and data of 4 March visit 1, 2 and 3 March. The fixed day
            ' already has a row, so it is never inserted.
            Do Until giorno >= data

                'recupero della produzione giornaliera
                totProd = prod.TotaleProduzione(giorno, giorno, 0, -1)
                ' Days with no production skip the count query. prodottoPresente may then keep an
                ' earlier day's value, but it is only read together with prodTotale > 0.
                If totProd.prodTotale > 0 Then
                    Sql = "select count(*) from trasportato where giorno = '" + utility.RestituisciData(giorno, True) + "'"
                    utility.ApriConnessione()
                    Dati = utility.LeggiDati(Sql)
                    Dati.Read()
                    'controllo se è gia presente un inserimento per il giorno elaborato
                    If Dati.Item(0) = 0 Then
                        prodottoPresente = False
                    Else
                        prodottoPresente = True
                    End If
                End If
                Dati.Close()
                utility.ChiudiConnessione()

                ' A new row gets the day's production from Produzione, and zero for both
                ' transported quantity and stock. fisso is not listed, so it comes from the table.
                ' The scan below treats a NULL fisso as not fixed.
                If totProd.prodTotale > 0 AndAlso Not prodottoPresente Then
                    'definizione della query di inserimento base del form con date < data del movimento modificato
                    Sql = "insert into trasportato (id, giorno, prod_nord, prod_sud, prod_estsud, prod_estnord, trasp_nord, trasp_sud, trasp_estsud, trasp_estnord, stock_nord, stock_sud , stock_estsud, stock_estnord) "
                    Sql += "values (" + CStr(getMaxId() + 1)
                    Sql += ", '" + utility.RestituisciData(giorno, True)
                    Sql += "', " + utility.ConvertiAPunto(totProd.totNord)
                    Sql += ", " + utility.ConvertiAPunto(totProd.totSud)
                    Sql += ", " + utility.ConvertiAPunto(totProd.totEstSud)
                    Sql += ", " + utility.ConvertiAPunto(totProd.totEstNord)
                    'valori dello stock imposto di default a 0. Verranno ricalcolati successivamente
                    Sql += ", 0, 0, 0, 0, 0, 0, 0, 0)"

                    Try

                        utility.EseguiSql(Sql)

                    Catch ex As Exception
                        Throw New Exception("Errore ricalcolo stock. " + ex.Message)
                    End Try
                End If

                giorno = DateAdd(DateInterval.Day, 1, giorno)
            Loop

            ' Reads every row after the fixed date, not only up to data, in giorno order. Stocks
            ' after data are therefore also recomputed until the next fixed row.
            Sql = "select * from trasportato where giorno > '" + utility.RestituisciData(dataInizioRicalcolo, True) + "' order by giorno"

            utility.ApriConnessione()
            Dati = utility.LeggiDati(Sql)
            Do While Dati.Read

                ' Rows with a NULL or false fisso are collected. The first row with fisso true
                ' ends the scan, because its stock is fixed by hand and later days depend on it.
                If IsDBNull(Dati.Item("fisso")) Then
                    'inizializzazione dell'oggetto per il calcolo dello stock
                    tempRecord.id = Dati.Item("id")
                    tempRecord.giorno = Dati.Item("giorno")
                    tempRecord.fisso = False
                    tempRecord.traspNord = Dati.Item("trasp_nord")
                    tempRecord.traspSud = Dati.Item("trasp_sud")
                    tempRecord.traspEstSud = convertdouble(Dati.Item("trasp_estsud"))
                    tempRecord.traspEstNord = convertdouble(Dati.Item("trasp_estnord"))
                    tempRecord.stockNord = Dati.Item("stock_nord")
                    tempRecord.stockSud = Dati.Item("stock_sud")
                    tempRecord.stockEstSud = convertdouble(Dati.Item("stock_estsud"))
                    tempRecord.stockEstNord = convertdouble(Dati.Item("stock_estnord"))

                    tuttiGliInserimenti.Add(tempRecord)
                ElseIf Not Dati.Item("fisso") Then
                    'inizializzazione dell'oggetto per il calcolo dello stock
                    tempRecord.id = Dati.Item("id")
                    tempRecord.giorno = Dati.Item("giorno")
                    tempRecord.fisso = False
                    tempRecord.traspNord = Dati.Item("trasp_nord")
                    tempRecord.traspSud = Dati.Item("trasp_sud")
                    tempRecord.traspEstSud = convertdouble(Dati.Item("trasp_estsud"))
                    tempRecord.traspEstNord = convertdouble(Dati.Item("trasp_estnord"))
                    tempRecord.stockNord = Dati.Item("stock_nord")
                    tempRecord.stockSud = Dati.Item("stock_sud")
                    tempRecord.stockEstSud = convertdouble(Dati.Item("stock_estsud"))
                    tempRecord.stockEstNord = convertdouble(Dati.Item("stock_estnord"))

                    tuttiGliInserimenti.Add(tempRecord)
                Else
                    ' Stops at the first fixed row after the starting date.
                    Exit Do
                End If
            Loop

            Dati.Close()
            utility.ChiudiConnessione()

            'ricalcolo degli stock per i giorni successivi al movimento modificato
            For Each tempRecord In tuttiGliInserimenti

                'salvataggio temporaneo in variabili per la comparazione
                movimentoSucc = tempRecord

                'recupero della produzione giornaliera
                totProd = prod.TotaleProduzione(tempRecord.giorno, tempRecord.giorno, 0, -1)
                ' Production is recalculated from Produzione for the record's single day instead
                ' of using the stored prod values.
                tempRecord.prodNord = totProd.totNord
                tempRecord.prodSud = totProd.totSud
                tempRecord.prodEstSud = totProd.totEstSud
                tempRecord.prodEstNord = totProd.totEstNord

                ' Rounded to two decimals through FormatNumber, whose string result is converted
                ' back to Double. Example: previous stock 100, production 25.5 and transported 30
                ' give 95.5.
                tempRecord.stockNord = FormatNumber(stockNordPrec + tempRecord.prodNord - tempRecord.traspNord, 2)
                tempRecord.stockSud = FormatNumber(stockSudPrec + tempRecord.prodSud - tempRecord.traspSud, 2)
                tempRecord.stockEstSud = FormatNumber(stockEstSudPrec + tempRecord.prodEstSud - tempRecord.traspEstSud, 2)
                tempRecord.stockEstNord = FormatNumber(stockEstNordPrec + tempRecord.prodEstNord - tempRecord.traspEstNord, 2)

                ' The new stock becomes the base for the next record in date order.
                stockNordPrec = tempRecord.stockNord
                stockSudPrec = tempRecord.stockSud
                stockEstSudPrec = tempRecord.stockEstSud
                stockEstNordPrec = tempRecord.stockEstNord



                ' movimentoSucc is a structure copy holding the stocks as read, so only records
                ' whose stock actually changed are written back. Rows inserted above start at
                ' stock 0, so they are updated unless the result is also 0.
                If tempRecord.stockNord <> movimentoSucc.stockNord Or tempRecord.stockSud <> movimentoSucc.stockSud Or tempRecord.stockEstSud <> movimentoSucc.stockEstSud Or tempRecord.stockEstNord <> movimentoSucc.stockEstNord Then
                    ' ModificaRecord also writes the refreshed production and sets fisso to 0,
                    ' including on rows where it was NULL.
                    ModificaRecord(tempRecord)
                End If

            Next

        Catch ex As Exception
            ' Closes the connection before wrapping the error, so a failure inside the loops does
            ' not leave it open.
            utility.ChiudiConnessione()
            Throw New Exception("Errore ricalcolo stock. " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns only the stock fields of the latest row strictly before data, with every other field
    ''' left at its default. With no earlier row, max returns NULL, the conversion to Date fails and
    ''' the wrapped exception is raised.
    ''' </summary>
    Public Function recordPrecedente(ByVal data As Date) As RecordTrasportato
        Dim tempRecord As RecordTrasportato
        'calcolo della data del giorno precedente
        Dim Sql As String = "select max(giorno) from trasportato where giorno < '" + utility.RestituisciData(data, True) + "'"
        Try
            utility.ApriConnessione()
            Dim Dati As SqlDataReader = utility.LeggiDati(Sql)
            Dati.Read()
            Dim dataRif As Date = Dati.Item(0)
            Dati.Close()

            ' If more than one row has dataRif as giorno, the first one returned is used.
            Sql = "select * from trasportato where giorno = '" + utility.RestituisciData(dataRif, True) + "'"
            Dati = utility.LeggiDati(Sql)
            Dati.Read()
            tempRecord.stockNord = Dati.Item("stock_nord")
            tempRecord.stockSud = Dati.Item("stock_sud")
            tempRecord.stockEstSud = convertdouble(Dati.Item("stock_estsud"))
            tempRecord.stockEstNord = convertdouble(Dati.Item("stock_estnord"))

            Dati.Close()
            utility.ChiudiConnessione()

            Return tempRecord

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento record trasportato precedente. " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Turns a database NULL into 0 and converts any other value with CDbl. It is used for the
    ''' estsud and estnord columns.
    ''' </summary>
    Private Function convertdouble(ByVal dblDouble As Object) As Double
        If IsDBNull(dblDouble) Then
            Return 0
        Else
            Return CDbl(dblDouble)
        End If

    End Function

End Class
