''' <summary>
''' A form for one explosive-usage row. It fills an explosive picker from the active rows of the
''' explosive table, a whole-quantity picker from 0 to maxQuantita, and a two-digit decimal picker
''' from 00 to 99. SalvaDati either inserts a new utilizzo_esplosivo row or updates the existing
''' one, depending on idRecord, which is -1 until a row exists. The delete button removes the row
''' and raises ControlloEliminato with the current scheda. datiEsplosivi must stay index-aligned
''' with cmbEsplosivo's items, because saving maps SelectedIndex to an explosive id through it.
''' </summary>
Public Class utilizzoEsplosivo
    Private Structure datiEsplosivo
        Dim id As Integer
        Dim descrizione As String
    End Structure
    ''' <summary>
    ''' Entry i holds the id and description of cmbEsplosivo item i, so both lists are always filled
    ''' and cleared together.
    ''' </summary>
    Private datiEsplosivi As New ArrayList     'array di datiEsplosivo
    Private log As New Logger
    Private idRapportino As Integer
    ''' <summary>
    ''' -1 marks a row not yet stored; SalvaDati reads it to choose between insert and update.
    ''' </summary>
    Private idRecord As Integer
    Private schedaCorrente As Integer
    ''' <summary>
    ''' The whole-quantity picker gets 201 entries, 0 through 200 inclusive, so entry i has the
    ''' value i.
    ''' </summary>
    Const maxQuantita = 200
    Dim dataInserimento As Date

    Private Sub CaricaEsplosivi()
        Dim myDatabase As New Database
        Dim mioEsplosivoCorrente As datiEsplosivo
        Dim mioEsplosivoReader As SqlClient.SqlDataReader
        Dim mioSql As String
        Dim indice As Integer

        ' Clearing both lists first keeps them aligned if the load runs again.
        datiEsplosivi.Clear()
        cmbEsplosivo.Items.Clear()
        indice = 0
        mioSql = "select id, descrizione from esplosivo where attivo = 1 order by posizione"
        Try
            myDatabase.ApriConnessione()
            mioEsplosivoReader = myDatabase.LeggiDati(mioSql)
            ' Only active explosives arrive, in posizione order; inserting at the running indice
            ' appends, so list position and combo index match.
            While mioEsplosivoReader.Read
                mioEsplosivoCorrente.id = CInt(mioEsplosivoReader("id"))
                mioEsplosivoCorrente.descrizione = CStr(mioEsplosivoReader("descrizione"))
                Me.datiEsplosivi.Insert(indice, mioEsplosivoCorrente)
                Me.cmbEsplosivo.Items.Add(mioEsplosivoCorrente.descrizione)
                indice = indice + 1
            End While
            mioEsplosivoReader.Close()
            myDatabase.ChiudiConnessione()
        Catch ex As Exception
            myDatabase.ChiudiConnessione()
            log.LogErrore("utilizzoEsplosivo", "CaricaEsplosivi", "Errore caricamento dati dal database")
        End Try
    End Sub

    Public Function InserisciDati() As Integer
        Dim mioDatabase As New Database
        Dim mioReader As SqlClient.SqlDataReader
        Dim mioSql As String
        Dim datiUtilizzoEsplosivo As datiEsplosivo

        ' The new id is the current maximum plus one, e.g. a maximum of 41 gives 42; if the query
        ' or the addition throws, the id falls back to 1.
        mioSql = "select max(id) from utilizzo_esplosivo"
        Try
            mioDatabase.ApriConnessione()
            mioReader = mioDatabase.LeggiDati(mioSql)
            mioReader.Read()
            Me.idRecord = mioReader(0) + 1
            mioReader.Close()
            mioDatabase.ChiudiConnessione()
        Catch ex As Exception
            mioDatabase.ChiudiConnessione()
            Me.idRecord = 1
        End Try
        mioSql = "insert into utilizzo_esplosivo (id, rapportino, esplosivo, quantita) "
        mioSql = mioSql & "values (" & CStr(Me.idRecord)
        mioSql = mioSql & ", " & CStr(Me.idRapportino)
        ' SelectedIndex must not be -1 here; SalvaDati checks this before calling.
        datiUtilizzoEsplosivo = Me.datiEsplosivi(Me.cmbEsplosivo.SelectedIndex)
        mioSql = mioSql & ", " & CStr(datiUtilizzoEsplosivo.id)
        ' The quantity is written as whole part, dot, two-digit decimals, e.g. 12 and "05" give
        ' 12.05.
        mioSql = mioSql & ", " & Me.cmbQuantita.Text & "." & Me.cmbDecimali.Text
        mioSql = mioSql & ")"
        Try
            mioDatabase.EseguiSql(mioSql)
            Return Me.idRecord
        Catch ex As Exception
            ' Resetting to -1 makes the next SalvaDati try an insert again.
            Me.idRecord = -1
            Return -1
        End Try
    End Function

    Public Function AggiornaDati() As Integer
        Dim mioDatabase As New Database
        Dim mioSql As String
        Dim datiUtilizzoEsplosivo As datiEsplosivo

        datiUtilizzoEsplosivo = Me.datiEsplosivi(Me.cmbEsplosivo.SelectedIndex)
        mioSql = "update utilizzo_esplosivo set esplosivo = " & CStr(datiUtilizzoEsplosivo.id)
        mioSql = mioSql & ", quantita = " & Me.cmbQuantita.Text & "." & Me.cmbDecimali.Text
        mioSql = mioSql & " where id = " & CStr(Me.idRecord)
        Try
            mioDatabase.EseguiSql(mioSql)
            Return Me.idRecord
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function SalvaDati() As Integer
        ' Returns -2 when no explosive or quantity is chosen; otherwise returns the record id, or
        ' -1 if the statement failed.
        If Me.cmbEsplosivo.SelectedIndex = -1 Or Me.cmbQuantita.SelectedIndex = -1 Then
            Return -2
        Else
            If Me.idRecord = -1 Then
                Return Me.InserisciDati()
            Else
                Return Me.AggiornaDati()
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the pickers for a stored row: the explosive is chosen by its description text, the
    ''' whole part by index, and the decimals from the digits after the comma.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal rapportino As Integer, ByVal scheda As Integer, ByVal giorno As Date, ByVal esplosivo As String, ByVal quantita As Double)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Dim ii As Integer
        Dim stringaQuantita As String
        Dim stringaModificata As String
        Dim carattere As String
        Dim decimali As Boolean
        Dim decimale As Integer

        Me.idRapportino = rapportino
        Me.idRecord = id
        Me.schedaCorrente = scheda
        Me.dataInserimento = giorno
        Me.CaricaEsplosivi()
        Me.cmbQuantita.Items.Clear()
        For ii = 0 To maxQuantita
            Me.cmbQuantita.Items.Add(ii)
        Next ii
        Me.cmbDecimali.Items.Clear()
        For ii = 0 To 99
            If ii < 10 Then
                Me.cmbDecimali.Items.Add("0" + ii.ToString)
            Else
                Me.cmbDecimali.Items.Add(ii.ToString)
            End If
        Next ii
        Me.cmbEsplosivo.SelectedItem = esplosivo
        ' Index equals value in the whole-quantity list, so 12.5 selects entry 12.
        Me.cmbQuantita.SelectedIndex = Int(quantita)
        stringaQuantita = ConvertiAVirgola(CStr(quantita))
        stringaModificata = ""
        decimali = False
        ' Collects every character after the first comma, e.g. "12,5" yields "5", while "12"
        ' yields nothing.
        For ii = 1 To stringaQuantita.Length
            carattere = Mid(stringaQuantita, ii, 1)
            If carattere = "," Then
                decimali = True
            Else
                If decimali Then
                    stringaModificata = stringaModificata + Mid(stringaQuantita, ii, 1)
                End If
            End If
        Next ii
        If stringaModificata = "" Then
            decimale = 0
        Else
            ' A single digit means tenths, so "5" becomes "50" and selects item "50" rather than
            ' "05".
            If stringaModificata.Length < 2 Then
                stringaModificata = stringaModificata.PadRight(2, "0"c)
            End If
            decimale = Int(stringaModificata)
        End If
        ' The decimal items were added as zero-padded text, so the value is padded the same way to
        ' match by text.
        If decimale < 10 Then
            Me.cmbDecimali.SelectedItem = "0" & decimale.ToString()
        Else
            Me.cmbDecimali.SelectedItem = decimale.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Sets up an empty row: idRecord is -1, so the first SalvaDati inserts, with quantity 0 and
    ''' decimals "00" preselected.
    ''' </summary>
    Public Sub New(ByVal rapportino As Integer, ByVal scheda As Integer, ByVal giorno As Date)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Dim ii As Integer

        Me.idRapportino = rapportino
        Me.idRecord = -1
        Me.schedaCorrente = scheda
        Me.dataInserimento = giorno
        CaricaEsplosivi()
        Me.cmbQuantita.Items.Clear()
        Me.cmbQuantita.Items.Add("0")
        Me.cmbQuantita.SelectedIndex = 0
        For ii = 1 To maxQuantita
            Me.cmbQuantita.Items.Add(ii)
        Next ii
        Me.cmbDecimali.Items.Clear()
        For ii = 0 To 99
            If ii < 10 Then
                Me.cmbDecimali.Items.Add("0" + ii.ToString)
            Else
                Me.cmbDecimali.Items.Add(ii.ToString)
            End If
        Next ii
        Me.cmbDecimali.SelectedIndex = 0
    End Sub

    Private Sub cmdEliminaControllo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaControllo.Click
        Dim mioDatabase As New Database
        Dim mioSql As String

        ' The event is raised only when the delete statement does not throw, passing the current
        ' scheda to the listener.
        mioSql = "delete from utilizzo_esplosivo where id = " & CStr(Me.idRecord)
        Try
            mioDatabase.EseguiSql(mioSql)
            RaiseEvent ControlloEliminato(Me, Me.schedaCorrente)
        Catch ex As Exception
            log.LogErrore("utilizzoEsplosivo", "cmdEliminaControllo", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Changes the scheda number reported by ControlloEliminato.
    ''' </summary>
    Public Sub AggiornaScheda(ByVal scheda As Integer)
        Me.schedaCorrente = scheda
    End Sub

    Private Sub utilizzoEsplosivo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the DemoVersion setting is on, the background turns light green.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.LightGreen
        End If
    End Sub

    Public Event ControlloEliminato(ByVal sender As utilizzoEsplosivo, ByVal scheda As Integer)
End Class
