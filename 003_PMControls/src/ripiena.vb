' A Windows Forms control that edits one row of the ripiena table: a machine, its hours and its
' trips, tied to a rapportino id and a card number. Each constructor loads the active machines
' into cmbMacchina and fills the trips combo before anything can be saved. SalvaDati checks the
' three selections, then inserts when idRecord is -1 or updates otherwise, and keeps the saved id
' in idRecord. The host is told through events when the delete button is pressed and when machine
' id 38 is saved.
Imports System.Data.SqlClient
Imports MireRen

Public Class ripiena
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs parallel to the cmbMacchina items, so the combo's SelectedIndex also indexes the
    ''' matching machine id here.
    ''' </summary>
    Private datiMezzi As New ArrayList
    Private idRapportino As Integer
    'numero della scheda attuale
    Private schedaCorrente As Integer
    Private log As New Logger
    ''' <summary>
    ''' The trips combo holds "0" plus the integers 1 to 350, so 351 choices.
    ''' </summary>
    Private Const maxViaggi As Integer = 350
    ''' <summary>
    ''' A value of -1 means the row is not yet in the database, and SalvaDati then inserts instead
    ''' of updating.
    ''' </summary>
    Private idRecord As Integer
    Private dataInserimento As DateTime


    Public Event ControlloEliminato(sender As ripiena, scheda As Integer)
    Public Event SelezionatoImpianto(oreUtilizzo As Double, cicli As Double, idRerordRipiena As Integer)
    Private Structure datiMezzo
        Dim id As Integer
        Dim descrizione As String
    End Structure

    Private Sub CaricaMezzi()

        Dim sql As String
        Dim oMe As New Database
        Dim rec As SqlDataReader
        Dim mezzoCorrente As datiMezzo
        Dim indice As Integer

        sql = "select id, descrizione from macchine where attiva = 1 and visibile_capiturno = 1 and tipo = 'Ripiena' order by posizione"

        indice = 0

        cmbMacchina.Items.Clear()

        'leggo la lista dei mezzi e le aggiungo alla combo dei mezzi
        'devo leggere l'id della macchina e impostarlo dentro ad oggetto item
        Try

            oMe.ApriConnessione()
            rec = oMe.LeggiDati(sql)

            Do While rec.Read

                mezzoCorrente.id = rec("id")
                mezzoCorrente.descrizione = rec("descrizione")
                cmbMacchina.Items.Add(mezzoCorrente.descrizione)
                ' Inserting at the running index keeps this list aligned with the combo items; the
                ' structure is a value type, so each entry is a separate copy.
                datiMezzi.Insert(indice, mezzoCorrente)
                indice += 1

            Loop
            rec.Close()
            oMe.ChiudiConnessione()
        Catch ex As Exception

            ' Machines read before an error stay in both the combo and the list.
            oMe.ChiudiConnessione()
            log.LogErrore("ripiena", "CaricaMezzi", ex.Message)

        End Try


    End Sub


    Private Function InserisciDati() As Integer

        Dim sql As String
        Dim oMe As New Database
        Dim rec As SqlDataReader

        sql = "select max(id) from ripiena"
        Dim mezzoCorrente As datiMezzo

        Try
            oMe.ApriConnessione()
            rec = oMe.LeggiDati(sql)
            rec.Read()
            ' The new id is one past the current maximum: if the highest id is 41, this row gets
            ' 42.
            idRecord = rec(0) + 1
            rec.Close()
            oMe.ChiudiConnessione()

        Catch ex As Exception
            oMe.ChiudiConnessione()
            ' If reading the maximum fails, numbering starts at 1.
            idRecord = 1
        End Try


        ' SalvaDati only calls this after checking that a machine is selected.
        mezzoCorrente = datiMezzi(cmbMacchina.SelectedIndex)

        sql = "insert into ripiena (id, rapportino, mezzo, ore, viaggi) "

        sql = sql & "values (" & idRecord
        sql = sql & ", " & idRapportino
        sql = sql & ", " & mezzoCorrente.id
        sql = sql & ", " & cmbOre.Text
        sql = sql & ", " & cmbViaggi.Text
        sql = sql & ")"

        Try

            oMe.EseguiSql(sql)
            Return idRecord
        Catch ex As Exception

            ' Resetting to -1 makes the next SalvaDati try an insert again.
            idRecord = -1

            Return -1

        End Try


    End Function


    Private Function ModificaDati() As Integer

        Dim sql As String
        Dim oMe As New Database
        Dim mezzoCorrente As datiMezzo

        mezzoCorrente = datiMezzi(cmbMacchina.SelectedIndex)


        sql = "update ripiena set mezzo = " & mezzoCorrente.id
        sql = sql & ", ore = " & cmbOre.Text
        sql = sql & ", viaggi = " & cmbViaggi.Text
        sql = sql & " where id = " & idRecord

        Try

            oMe.EseguiSql(sql)
            Return idRecord
        Catch ex As Exception


            ' idRecord is left unchanged, so a retry updates the same row.
            Return -1

        End Try


    End Function


    Public Function SalvaDati() As Integer

        Dim iDatoInsertment As Integer
        Dim mezzoCorrente As datiMezzo
        Dim oUtils As New MireRen.utils

        If cmbMacchina.SelectedIndex <> -1 Then
            mezzoCorrente = datiMezzi(cmbMacchina.SelectedIndex)
        End If

        ' -2 marks an incomplete form, apart from the -1 that a database failure returns; callers
        ' can treat any negative value as not saved.
        If cmbOre.SelectedIndex = -1 Or cmbMacchina.SelectedIndex = -1 Or cmbViaggi.SelectedIndex = -1 Then

            Return -2

        Else
            If idRecord = -1 Then

                iDatoInsertment = InserisciDati()
            Else

                iDatoInsertment = ModificaDati()
            End If

            If (iDatoInsertment < 0) Then

                Return iDatoInsertment

            Else


                'Terminale mobile per le munck
                If mezzoCorrente.id = 38 Then


                    ' Raised only after a successful save, passing the converted hours and trips
                    ' and the saved record id.
                    RaiseEvent SelezionatoImpianto(oUtils.ConvertiAVirgola(cmbOre.Text), oUtils.ConvertiAVirgola(cmbViaggi.Text), iDatoInsertment)
                End If


                Return iDatoInsertment
            End If


        End If

    End Function

    ''' <summary>
    ''' Builds the control for an existing row and preselects the machine, hours and trips by value.
    ''' </summary>
    Public Sub New(id As Integer, rapportino As Integer, scheda As Integer, giorno As DateTime, mezzo As String, ore As Double, viaggi As Integer)
        ' Chiamata richiesta da Progettazione Windows Form.
        Dim i As Integer


        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent().
        dataInserimento = giorno

        'carico i dati dei mezzi
        CaricaMezzi()

        cmbViaggi.Items.Clear()
        cmbViaggi.Items.Add("0")
        cmbViaggi.SelectedIndex = 0
        'carico gli ore a step di 0.5
        cmbOre.SelectedIndex = 0

        ' The trips are added as integers, so the trips value selects the item it equals.
        For i = 1 To maxViaggi
            cmbViaggi.Items.Add(i)
        Next
        idRapportino = rapportino
        idRecord = id
        schedaCorrente = scheda

        cmbMacchina.SelectedItem = mezzo

        ' The hours are converted to text before matching, so the selection depends on the text
        ' form of the cmbOre items.
        cmbOre.SelectedItem = mdlFunzioni.ConvertiAPunto(CStr(ore))
        cmbViaggi.SelectedItem = viaggi

    End Sub

    ''' <summary>
    ''' Builds the control for a new row; with idRecord set to -1, the first save inserts.
    ''' </summary>
    Public Sub New(rapportino As Integer, scheda As Integer, giorno As DateTime)
        ' Chiamata richiesta da Progettazione Windows Form.
        Dim i As Integer


        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent().
        dataInserimento = giorno

        'carico i dati dei mezzi
        CaricaMezzi()

        cmbViaggi.Items.Clear()
        cmbViaggi.Items.Add("0")
        cmbViaggi.SelectedIndex = 0
        'carico gli ore a step di 0.5
        cmbOre.SelectedIndex = 0

        For i = 1 To maxViaggi
            cmbViaggi.Items.Add(i)
        Next
        idRapportino = rapportino
        idRecord = -1
        schedaCorrente = scheda

    End Sub

    ''' <summary>
    ''' Keeps the card number sent by ControlloEliminato up to date.
    ''' </summary>
    Public Sub AggiornaScheda(scheda As Integer)

        schedaCorrente = scheda

    End Sub

    Private Sub cmdEliminaControllo_Click(sender As Object, e As EventArgs) Handles cmdEliminaControllo.Click
        ' The control does not remove itself; the host handles the event.
        RaiseEvent ControlloEliminato(Me, schedaCorrente)

    End Sub

    Private Sub ripiena_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When the DemoVersion setting is on, the background turns light green.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Drawing.Color.LightGreen

        End If
    End Sub
End Class
