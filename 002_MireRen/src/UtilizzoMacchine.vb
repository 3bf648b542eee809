' Reads machine usage in two shapes. Three report functions sum hours per machine over a date
' range for the lavoro kinds selected in opzioniOreMacchine. Each uses a different source table:
' ripiena via mezzo, estrazione via pala, and utilizzo_macchine via macchina. They build their
' filters the same way and pass the grouped reader to OrganizzaDatiOre, which folds the rows into
' one oreMacchina per machine description, with hours split by the sotto_talco and sotto_cemento
' flags. CaricaDati lists the utilizzo_macchine rows of one rapportino, and pompaCifaCaricata
' reports whether any of them uses machine 24.
Imports System.Data.SqlClient

Public Class UtilizzoMacchine
    ''' <summary>
    ''' Each flag selects rows whose lavoro has the column of the same name equal to 1. The selected
    ''' flags are joined with OR, so a lavoro matching any one of them is counted.
    ''' </summary>
    Structure opzioniOreMacchine
        Dim coltivazione As Boolean
        Dim battuti As Boolean
        Dim esplorazione As Boolean
        Dim manutenzione As Boolean
        Dim officina As Boolean
        Dim preparazione As Boolean
        Dim rampe As Boolean
        Dim ripiena As Boolean
    End Structure
    ''' <summary>
    ''' Result type of the report functions, one per machine description. Hours are summed
    ''' separately for the two flags, and hours from rows with neither flag set are not added
    ''' anywhere.
    ''' </summary>
    Structure oreMacchina
        Dim descrizioneMacchina As String
        Dim oreSottoTalco As Double
        Dim oreSottoCemento As Double
    End Structure
    ''' <summary>
    ''' One utilizzo_macchine row of a rapportino; idAttivita is Nothing when FK_Attivita is NULL.
    ''' </summary>
    Structure recordUtilizzoMacchine
        Dim id As Integer
        Dim idMacchina As Integer
        Dim ore As Double
        Dim descMacchina As String
        Dim idAttivita As Nullable(Of Integer)
    End Structure

    ''' <summary>
    ''' Counts this rapportino's utilizzo_macchine rows with machine id 24 and returns True for any
    ''' count above zero. The exception is caught and not rethrown, so after a database error the
    ''' function reaches its end and returns False.
    ''' </summary>
    Public Function pompaCifaCaricata(ByVal idRapportino As Integer) As Boolean
        Dim sql As String
        Dim rdr As SqlDataReader
        Dim returnValue As Boolean

        sql = "select count(*) from utilizzo_macchine "
        sql = sql & "where rapportino = " & idRapportino
        sql = sql & " and macchina = 24"
        Try
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            rdr.Read()
            returnValue = (rdr(0) <> 0)
            rdr.Close()
            utility.ChiudiConnessione()
            Return returnValue

        Catch ex As Exception
            If rdr IsNot Nothing Then rdr.Close()
            utility.ChiudiConnessione()
        End Try
    End Function

    ''' <summary>
    ''' Sums ripiena hours per machine, joining ripiena.mezzo to macchine.
    ''' </summary>
    Public Function CaricaOreMezzi(ByVal opzioni As opzioniOreMacchine, ByVal dataInizio As Date, ByVal dataFine As Date) As Hashtable
        Dim sql As String
        Dim rdr As SqlDataReader
        ' terza stays True until the first condition is written, and every later condition is
        ' prefixed with or. With coltivazione and rampe set, the group reads (lavoro.coltivazione
        ' = 1 or lavoro.rampe = 1 ). At least one option must be set, or the parentheses stay
        ' empty and the query cannot run.
        Dim terza As Boolean = True
        Dim elencoMacchineUsate As New Hashtable
        Dim tempRecord As oreMacchina

        'formulazione search string
        sql = "select macchine.descrizione, SUM(ore) as ore, sotto_talco, sotto_cemento "
        sql = sql & "from ripiena, rapportino, lavoro, macchine "
        sql = sql & "where ripiena.rapportino = rapportino.id "
        sql = sql & "and ripiena.mezzo = macchine.id "
        sql = sql & "and rapportino.lavoro = lavoro.id "

        sql = sql & "and ("
        If opzioni.coltivazione Then
            sql = sql & "lavoro.coltivazione = 1 "
            terza = False
        End If
        If opzioni.battuti Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.battuti = 1 "
        End If
        If opzioni.esplorazione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.esplorazione = 1 "
        End If
        If opzioni.manutenzione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.manutenzione = 1 "
        End If
        If opzioni.officina Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.officina = 1 "
        End If
        If opzioni.preparazione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.preparazione = 1 "
        End If
        If opzioni.rampe Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.rampe = 1 "
        End If
        If opzioni.ripiena Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.ripiena = 1 "
        End If
        ' Both date bounds are inclusive. Each date is formatted by utility.RestituisciData and
        ' enclosed in quotes.
        sql = sql & ") and rapportino.data >= '" & utility.RestituisciData(dataInizio, True)
        sql = sql & "' and rapportino.data <= '" & utility.RestituisciData(dataFine, True)
        ' Grouping on sotto_talco and sotto_cemento as well as descrizione gives up to one row per
        ' flag combination for each machine. OrganizzaDatiOre merges those rows back into a single
        ' entry.
        sql = sql & "' group by macchine.descrizione, sotto_talco, sotto_cemento"
        Try
            'carica le ore totali di utilizzo
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            ' The reader must still be open here, because OrganizzaDatiOre reads it to the end
            ' before it is closed.
            elencoMacchineUsate = OrganizzaDatiOre(rdr)
            rdr.Close()
            utility.ChiudiConnessione()
            Return elencoMacchineUsate
        Catch ex As Exception
            If rdr IsNot Nothing Then rdr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento ore totali utilizzo pale. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same query shape as CaricaOreMezzi, but the hours come from estrazione, joined to macchine
    ''' through estrazione.pala.
    ''' </summary>
    Public Function CaricaOrePale(ByVal opzioni As opzioniOreMacchine, ByVal dataInizio As Date, ByVal dataFine As Date) As Hashtable
        Dim sql As String
        Dim rdr As SqlDataReader
        Dim terza As Boolean = True
        Dim elencoMacchineUsate As New Hashtable
        Dim tempRecord As oreMacchina

        'formulazione search string
        sql = "select macchine.descrizione, SUM(ore) as ore, sotto_talco, sotto_cemento "
        sql = sql & "from estrazione, rapportino, lavoro, macchine "
        sql = sql & "where estrazione.rapportino = rapportino.id "
        sql = sql & "and estrazione.pala = macchine.id "
        sql = sql & "and rapportino.lavoro = lavoro.id "

        sql = sql & "and ("
        If opzioni.coltivazione Then
            sql = sql & "lavoro.coltivazione = 1 "
            terza = False
        End If
        If opzioni.battuti Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.battuti = 1 "
        End If
        If opzioni.esplorazione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.esplorazione = 1 "
        End If
        If opzioni.manutenzione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.manutenzione = 1 "
        End If
        If opzioni.officina Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.officina = 1 "
        End If
        If opzioni.preparazione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.preparazione = 1 "
        End If
        If opzioni.rampe Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.rampe = 1 "
        End If
        If opzioni.ripiena Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.ripiena = 1 "
        End If
        sql = sql & ") and rapportino.data >= '" & utility.RestituisciData(dataInizio, True)
        sql = sql & "' and rapportino.data <= '" & utility.RestituisciData(dataFine, True)
        sql = sql & "' group by macchine.descrizione, sotto_talco, sotto_cemento"
        Try
            'carica le ore totali di utilizzo
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            elencoMacchineUsate = OrganizzaDatiOre(rdr)
            rdr.Close()
            utility.ChiudiConnessione()
            Return elencoMacchineUsate
        Catch ex As Exception
            If rdr IsNot Nothing Then rdr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento ore totali utilizzo pale. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same query shape again, with the hours taken from utilizzo_macchine and joined through
    ''' utilizzo_macchine.macchina.
    ''' </summary>
    Public Function CaricaOreMacchine(ByVal opzioni As opzioniOreMacchine, ByVal dataInizio As Date, ByVal dataFine As Date) As Hashtable
        Dim sql As String
        Dim rdr As SqlDataReader
        Dim terza As Boolean = True
        Dim elencoMacchineUsate As New Hashtable
        Dim tempRecord As oreMacchina

        'formulazione search string
        sql = "select macchine.descrizione, SUM(ore) as ore, sotto_talco, sotto_cemento "
        sql = sql & "from utilizzo_macchine, rapportino, lavoro, macchine "
        sql = sql & "where utilizzo_macchine.rapportino = rapportino.id "
        sql = sql & "and utilizzo_macchine.macchina = macchine.id "
        sql = sql & "and rapportino.lavoro = lavoro.id "

        sql = sql & "and ("
        If opzioni.coltivazione Then
            sql = sql & "lavoro.coltivazione = 1 "
            terza = False
        End If
        If opzioni.battuti Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.battuti = 1 "
        End If
        If opzioni.esplorazione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.esplorazione = 1 "
        End If
        If opzioni.manutenzione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.manutenzione = 1 "
        End If
        If opzioni.officina Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.officina = 1 "
        End If
        If opzioni.preparazione Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.preparazione = 1 "
        End If
        If opzioni.rampe Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.rampe = 1 "
        End If
        If opzioni.ripiena Then
            If Not terza Then
                sql = sql & "or "
            Else
                terza = False
            End If
            sql = sql & "lavoro.ripiena = 1 "
        End If
        sql = sql & ") and rapportino.data >= '" & utility.RestituisciData(dataInizio, True)
        sql = sql & "' and rapportino.data <= '" & utility.RestituisciData(dataFine, True)
        sql = sql & "' group by macchine.descrizione, sotto_talco, sotto_cemento"
        Try
            'carica le ore totali di utilizzo
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            elencoMacchineUsate = OrganizzaDatiOre(rdr)
            rdr.Close()
            utility.ChiudiConnessione()
            Return elencoMacchineUsate
        Catch ex As Exception
            If rdr IsNot Nothing Then rdr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento ore totali utilizzo macchine. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Folds the grouped rows into a Hashtable keyed by descrizione. Example: rows (A, 5, talco 1,
    ''' cemento 0), (A, 3, 0, 1) and (A, 2, 0, 0) give A with oreSottoTalco 5 and oreSottoCemento 3.
    ''' The third row only makes sure A is present, and a row with both flags set counts under talco
    ''' only.
    ''' </summary>
    Private Function OrganizzaDatiOre(ByVal rdr As SqlDataReader) As Hashtable
        Dim elencoDatiMacchine As New Hashtable
        Dim tempDatiMacchine As oreMacchina
        Do While rdr.Read()
            'se non è presente l'attività è necessario aggiungere educatamente il record
            If elencoDatiMacchine.ContainsKey(rdr("descrizione")) Then
                tempDatiMacchine = elencoDatiMacchine(rdr("descrizione"))
            Else
                'prepara la struttura di memorizzazione per la prima chiave attività - macchina
                'presente nella tabella del riepilogo attività
                tempDatiMacchine = Nothing
                ' The reset to Nothing just above clears every field, so values from the previous
                ' machine cannot carry over into a new description.
                tempDatiMacchine.descrizioneMacchina = rdr("descrizione")
                tempDatiMacchine.oreSottoCemento = 0
                tempDatiMacchine.oreSottoTalco = 0
            End If
            ' The flags are read as Booleans: sotto_talco is tested first, and sotto_cemento only
            ' when sotto_talco is false.
            If rdr("sotto_talco") Then
                tempDatiMacchine.oreSottoTalco += rdr("ore")
            Else
                If rdr("sotto_cemento") Then
                    tempDatiMacchine.oreSottoCemento += rdr("ore")
                End If
            End If
            ' oreMacchina is a value type and the Hashtable holds a copy, so the updated local
            ' value must be written back. The indexer does this when the key exists, and Add does
            ' it for a new description.
            If elencoDatiMacchine.ContainsKey(rdr("descrizione")) Then
                elencoDatiMacchine(rdr("descrizione")) = tempDatiMacchine
            Else
                elencoDatiMacchine.Add(rdr("descrizione"), tempDatiMacchine)
            End If
        Loop
        Return elencoDatiMacchine
    End Function

    'carica tutte le macchine in un rapportino
    Public Function CaricaDati(ByVal idRapportino As Integer) As Hashtable
        ' Entries are keyed by the utilizzo_macchine id, one per row of the rapportino. An empty
        ' Hashtable means the rapportino has no rows.
        Dim sql As String
        Dim rdr As SqlClient.SqlDataReader
        Dim tempRecord As recordUtilizzoMacchine
        Dim elencoUtilizzi As New Hashtable

        sql = "select um.id, um.macchina, um.ore, m.descrizione, um.FK_Attivita "
        sql = sql & "from utilizzo_macchine as um left join macchine as m on um.macchina = m.id "
        sql = sql & "where um.rapportino = " & idRapportino

        Try
            utility.ApriConnessione()
            rdr = utility.LeggiDati(sql)
            Do While rdr.Read()
                tempRecord.id = rdr("id")
                tempRecord.idMacchina = rdr("macchina")
                ' With the left join, a machine id missing from macchine gives a DBNull
                ' description. ToString turns it into an empty string.
                tempRecord.descMacchina = rdr("descrizione").ToString()
                tempRecord.ore = rdr("ore")
                ' Column 4 is FK_Attivita only because of its position in the select list, so
                ' reordering the selected columns changes what this test checks.
                If (Not rdr.IsDBNull(4)) Then
                    tempRecord.idAttivita = rdr("FK_Attivita")
                Else
                    tempRecord.idAttivita = Nothing
                End If
                ' tempRecord is reused, but Add stores a copy. idAttivita is assigned on every
                ' row, so a NULL never inherits the previous row's value.
                elencoUtilizzi.Add(tempRecord.id, tempRecord)
            Loop
            rdr.Close()
            utility.ChiudiConnessione()
            Return elencoUtilizzi
        Catch ex As Exception
            If rdr IsNot Nothing Then rdr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dettagli utilizzo macchine. " & ex.Message)
        End Try
    End Function
End Class
