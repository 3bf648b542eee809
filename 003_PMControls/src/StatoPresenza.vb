' A Windows Forms user control that shows one worker's attendance state for a given day and shift,
' and lets the user choose, save or delete it in the presenza table. The constructor first loads
' the active states from stato_presenza into a parallel array and the combo box. It then looks up
' an existing presenza record for the worker code and date, and checks cdc_operai for a lock.
' idRecordPresenza links these steps: -1 means no record is known, so SalvaDati inserts; otherwise
' the code updates or deletes that id. The background color shows the status: red when no state is
' chosen, green when one is chosen, orange when locked.
Imports LinqDataAccess
Public Class StatoPresenza
    Private arrStatiPresenza() As stato
    Private numStatiPresenza As Integer
    Private idRecordPresenza As Integer
    Private idTurno As Integer
    Private dataInserimento As Date
    Private log As New Logger
    Private schedaCorrente As Integer
    ''' <summary>
    ''' Entry i matches combo box item i, so cmbStato.SelectedIndex is used directly as the index
    ''' into arrStatiPresenza.
    ''' </summary>
    Private Structure stato 'Struttura per memorizzare gli stati riconosciuti all'avvio. Fungerà anche da "codifica"
        Dim id As Integer
        Dim descrizione As String
    End Structure

    Public Event ControlloEliminato(ByVal sender As StatoPresenza)

    Private Sub CaricaStati() 'Sub per caricare gli elementi nella combo box...
        Dim strSql As String
        Dim dt As System.Data.SqlClient.SqlDataReader
        Dim objDb As New Database
        'Carico prima il numero di stati...
        strSql = "select count(*) from stato_presenza where attivo = 1"
        Try
            objDb.ApriConnessione()
            dt = objDb.LeggiDati(strSql)
            dt.Read()
            numStatiPresenza = CInt(dt(0))
            ' ReDim takes an upper bound, so numStatiPresenza + 1 slots are created; for example,
            ' 5 active states give indexes 0 to 5.
            ReDim arrStatiPresenza(numStatiPresenza)
            dt.Close()
        Catch ex As Exception
            log.LogErrore("StatoPresenza", "CaricaStati", "Descrizione: " & ex.Message)
            objDb.ChiudiConnessione()
        End Try
        ' The connection opened for the count stays open for this query. Ordering by posizione
        ' sets the combo order, and the array is filled in the same loop, so both stay aligned.
        strSql = "select id_stato, descrizione from stato_presenza where attivo = 1 order by posizione"

        'In realtà questo è inutile queste info non serviranno visto che abbiamo i valori nascosti e gli indici coincidono a priori
        Try
            dt = objDb.LeggiDati(strSql)
            Dim i As Integer = 0
            While dt.Read
                arrStatiPresenza(i).id = CInt(dt("id_stato"))
                arrStatiPresenza(i).descrizione = dt("descrizione")
                cmbStato.Items.Add(arrStatiPresenza(i).descrizione)
                i += 1
            End While
            dt.Close()
            objDb.ChiudiConnessione()
        Catch ex As Exception
            log.LogErrore("StatoPresenza", "CaricaStati", "Descrizione: " & ex.Message)
            objDb.ChiudiConnessione()
        End Try
    End Sub

    Public Sub VerificaPresenzaDati()
        Dim objDb As New Database
        Dim strSql As String
        Dim dt As System.Data.SqlClient.SqlDataReader

        ' lblMatricola must already hold the worker code, which is why the constructor sets the
        ' labels before calling this method.
        strSql = "select id, stato from presenza where matricola = '" & Replace(lblMatricola.Text, "'", "''")
        strSql &= "' and data = '" & RestituisciData(dataInserimento, True)
        strSql &= "'"

        Try
            objDb.ApriConnessione()
            dt = objDb.LeggiDati(strSql)
            ' When no record exists, Read returns False and reading dt("id") throws. The catch
            ' then runs, and idRecordPresenza keeps the -1 set by the constructor.
            dt.Read()
            idRecordPresenza = CInt(dt("id")) 'Memorizza l'id del record

            Dim statoPresenza As Integer
            statoPresenza = CInt(dt("stato"))
            dt.Close()
            objDb.ChiudiConnessione()

            ' A linear search maps the stored state id to its combo position. Setting
            ' SelectedIndex raises SelectedIndexChanged, which turns the background green.
            For i As Integer = 0 To numStatiPresenza
                If arrStatiPresenza(i).id = statoPresenza Then
                    cmbStato.SelectedIndex = i
                End If
            Next

        Catch ex As Exception
            If dt IsNot Nothing AndAlso Not dt.IsClosed Then dt.Close()
            objDb.ChiudiConnessione()
        End Try

    End Sub

    Public Sub VerificaBlocco()
        'Conrolla se c'è un blocco sullo stato presenza di questa persona, se c'è il blocco non permette la modifica
        Dim objDB As New Database
        Dim strSql As String
        Dim dt As System.Data.SqlClient.SqlDataReader

        strSql = "select count(*) from cdc_operai where matricola = '" & Replace(lblMatricola.Text, "'", "''")
        strSql &= "' and data = '" & RestituisciData(dataInserimento, True)
        strSql &= "'"

        objDB.ApriConnessione()
        dt = objDB.LeggiDati(strSql)

        Try
            dt.Read()
            ' Any row in cdc_operai for this worker and date counts as a lock, so the state can no
            ' longer be changed or deleted from this control.
            If dt(0) > 0 Then
                cmbStato.Enabled = False
                cmdElimina.Enabled = False
                Me.BackColor = Color.Orange
            Else
                cmbStato.Enabled = True
                cmdElimina.Enabled = True
            End If

            dt.Close()
            objDB.ChiudiConnessione()
        Catch ex As Exception
            ' On error the control is locked as well, so a failed check does not leave it
            ' editable.
            MsgBox("Errore")
            objDB.ChiudiConnessione()
            cmbStato.Enabled = False
            cmdElimina.Enabled = False
            Me.BackColor = Color.Orange
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. CaricaStati must fill the array before VerificaPresenzaDati matches the
    ''' stored state. dataInserimento and the labels must be set before both lookups use them.
    ''' idRecordPresenza is reset just before the lookup, so a missing record leaves it at -1.
    ''' </summary>
    Sub New(ByVal matricola As String, ByVal cognome As String, ByVal nome As String, ByVal turno As Integer, ByVal giorno As Date, _
            ByVal scheda As Integer)
        InitializeComponent()
        dataInserimento = giorno
        CaricaStati() 'Momorizza gli stati e carica gli elementi nella combo box
        schedaCorrente = scheda
        lblMatricola.Text = matricola
        lblNominativo.Text = cognome & " " & nome
        idTurno = turno
        Me.BackColor = Color.Red
        idRecordPresenza = -1 'Indica che non ci sono dati su presenza, non esite ancora il controllo
        VerificaPresenzaDati() 'Verifica che esista già un controllo sullo stato presenza
        VerificaBlocco() 'Cotrolla se esiste un blocco su questo record, in caso positivo disabilita componente
    End Sub

    Public Sub AggiornaScheda(ByVal scheda As Integer)
        schedaCorrente = scheda
    End Sub

    Private Sub cmbStato_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStato.SelectedIndexChanged
        ' Clearing the selection to -1 leaves the color unchanged; cmdElimina_Click sets red
        ' itself.
        If cmbStato.SelectedIndex <> -1 Then
            Me.BackColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Returns the id of the selected state, or -1 when nothing is selected.
    ''' </summary>
    Public Function RestituisciStato() As Integer
        If cmbStato.SelectedIndex = -1 Then
            Return -1
        Else
            Return arrStatiPresenza(cmbStato.SelectedIndex).id
        End If
    End Function

    Public Function GetNominativo() As String
        Return lblNominativo.Text
    End Function

    Public Function GetMatricola() As String
        Return lblMatricola.Text
    End Function

    ''' <summary>
    ''' Deletes the known record but, unlike cmdElimina_Click, does not reset idRecordPresenza, the
    ''' selection or the color.
    ''' </summary>
    Public Sub EliminaControllo()
        Dim objDB As New Database
        Dim strSql As String
        If idRecordPresenza <> -1 Then 'Solo se diverso da -1 cancello qualcosa
            strSql = "delete from presenza where id = " & idRecordPresenza
            Try
                objDB.EseguiSql(strSql)
            Catch ex As Exception
                log.LogErrore("StatoPresenza", "EliminaControllo", ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Both paths read arrStatiPresenza at cmbStato.SelectedIndex, so a state must be selected
    ''' before calling. The return value is the record id, or -1 if the insert failed.
    ''' </summary>
    Public Function SalvaDati() As Integer
        'Ritorna l'indice della tabella presenza del record aggiornato
        Dim objDB As New Database
        Dim strSql As String
        If idRecordPresenza = -1 Then 'Crea un nuovo record INSERT INTO presenza...
            strSql = "select max(id) from presenza"
            Try
                objDB.ApriConnessione()
                Dim dt As System.Data.SqlClient.SqlDataReader
                dt = objDB.LeggiDati(strSql)
                dt.Read()
                ' The new id is the current maximum plus one; for example, a maximum of 41 gives
                ' 42. Any error while reading it falls back to 1.
                idRecordPresenza = dt(0) + 1
                dt.Close()
                objDB.ChiudiConnessione()
            Catch ex As Exception
                idRecordPresenza = 1
                objDB.ChiudiConnessione()
            End Try
            strSql = "insert into presenza (id, data, settimana, matricola, stato, turno, ore_tot, sabato) "
            strSql &= "values (" & idRecordPresenza
            strSql &= ", '" & RestituisciData(dataInserimento, True)
            ' The week number counts Monday as the first day, and week 1 is the first week with at
            ' least four days in the new year.
            strSql &= "', " & DatePart(DateInterval.WeekOfYear, dataInserimento, vbMonday, FirstWeekOfYear.FirstFourDays)
            strSql &= ", '" & Replace(lblMatricola.Text, "'", "''")
            strSql &= "', " & arrStatiPresenza(cmbStato.SelectedIndex).id
            strSql &= ", " & idTurno

            'Inserisce qui le 0 che riguardano ore_tot e sabato....
            strSql &= ", 0"
            ' With Sunday as day 1, Weekday returns 7 for Saturday, so sabato is 1 only for
            ' Saturday dates.
            If Weekday(dataInserimento, vbSunday) = 7 Then
                strSql &= ", 1)"

            Else
                strSql &= ", 0)"
            End If

            Try
                objDB.EseguiSql(strSql)
            Catch ex As Exception
                log.LogErrore("StatoPresenza", "SalvaDati", ex.Message)
                ' Resetting to -1 makes the next SalvaDati try the insert again, instead of
                ' updating a row that was never created.
                idRecordPresenza = -1
            End Try
        Else 'idRecord <> -1 lo utilizzo per l'aggiornamento...
            strSql = "update presenza set stato = " & arrStatiPresenza(cmbStato.SelectedIndex).id
            strSql &= " where id = " & idRecordPresenza
            Try
                objDB.EseguiSql(strSql)
            Catch ex As Exception
                log.LogErrore("StatoPresenza", "SalvaDati", "Errore esecuzione sql" & strSql)
            End Try
        End If
        Return idRecordPresenza
    End Function

    Private Sub cmdElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdElimina.Click
        Dim objDB As New Database
        Dim strSql As String
        ' A successful delete resets the id to -1, so a later save inserts a new record. The
        ' selection is cleared and the color set to red whether or not anything was deleted.
        If idRecordPresenza <> -1 Then 'Solo se diverso da -1 cancello qualcosa
            strSql = "delete from presenza where id = " & idRecordPresenza
            Try
                objDB.EseguiSql(strSql)
                idRecordPresenza = -1
            Catch ex As Exception
                log.LogErrore("StatoPresenza", "EliminaControllo", ex.Message)
            End Try
        End If
        cmbStato.SelectedIndex = -1
        Me.BackColor = Color.Red
    End Sub

    Private Sub StatoPresenza_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs after the constructor, so when this setting is true the color replaces
        ' whichever status color the constructor set.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.LightGreen
        End If
    End Sub
End Class
