''' <summary>
''' Shows one worker's ID and name with a checkbox marking shift membership, green when checked and
''' red when not. The constructor sets the starting state, then VerificaBlocco checks the presenza
''' table for that worker and date and locks the row if a match exists. Toggling the checkbox flips
''' modificato, and AggiornaTurno writes the shift to the operaio table only while that flag is set.
''' </summary>
Public Class selezioneOperaio

    Dim log As New Logger
    ''' <summary>
    ''' Flipped on every checkbox change, so two toggles bring it back to False and no update is
    ''' written.
    ''' </summary>
    Dim modificato As Boolean
    Dim bloccato As Boolean
    Dim dataInserimento As Date
    Dim schedaCorrente As Integer


    Public Sub VerificaBlocco()
        Dim reader As SqlClient.SqlDataReader
        Dim db As New Database
        Dim sql As String

        ' Single quotes in the ID are doubled so they cannot end the SQL string literal.
        sql = "select count(*) from presenza where matricola = '" & Replace(Me.lblMatricola.Text, "'", "''")
        sql = sql & "' and data = '" & RestituisciData(Me.dataInserimento, True)
        sql = sql & "'"

        Try
            db.ApriConnessione()
            reader = db.LeggiDati(sql)
            reader.Read()
            ' A count above zero means attendance already exists for that day, so the selection is
            ' disabled and the row turns orange.
            If reader(0) > 0 Then
                Me.bloccato = True
                Me.chkSelezionato.Enabled = False
                Me.BackColor = Color.Orange

            Else
                Me.bloccato = False
            End If
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("selezioneOperaio", "VerificaBlocco", ex.Message)
        End Try
    End Sub

    Public Sub AggiornaScheda(ByVal scheda As Integer)
        Me.schedaCorrente = scheda
    End Sub

    Public Sub New(ByVal cognome As String, ByVal nome As String, ByVal matricola As String, ByVal selezionato As Boolean, ByVal giorno As Date, ByVal scheda As Integer)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.lblMatricola.Text = matricola
        Me.lblNominativo.Text = cognome & " " & nome
        Me.chkSelezionato.Checked = selezionato
        dataInserimento = giorno

        If selezionato Then
            Me.BackColor = Color.Green
        Else
            Me.BackColor = Color.Red
        End If
        Me.modificato = False
        ' Called after the colour is set, so a locked row's orange replaces the green or red.
        Me.VerificaBlocco()
    End Sub

    Public Function AppartenenteAlTurno() As Boolean
        Return Me.chkSelezionato.Checked
    End Function

    Private Sub chkSelezionato_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelezionato.CheckedChanged
        Me.modificato = Not Me.modificato
        If Me.chkSelezionato.Checked Then
            Me.BackColor = Color.Green
        Else
            Me.BackColor = Color.Red
        End If

    End Sub

    Public Sub AggiornaTurno(ByVal turno As Integer)
        Dim sql As String
        Dim db As New Database
        ' Rows whose checkbox is back in its starting state return here without touching the
        ' database.
        If Not Me.modificato Then Exit Sub

        sql = "update operaio set turno = " & turno
        sql = sql & " where matricola = '" & Replace(Me.lblMatricola.Text, "'", "''") & "'"

        Try
            db.EseguiSql(sql)
        Catch ex As Exception
            log.LogErrore("selezioneOperaio", "AggiornaTurno", ex.Message)
        End Try
    End Sub

    Public Function RestituisciMatricola() As String
        Return Me.lblMatricola.Text
    End Function

    Private Sub selezioneOperaio_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


End Class
