' A user control for one material-usage row of a report. It shows a description and a quantity
' picker, and saves the material and quantity in one of two ways: as SQL against
' utilizzo_materiale, or through MireRen.UtilizzoMaterialeOfficina when inserimentoOfficina is
' set. The field idRecord carries the state: -1 means the row is not saved yet, so SalvaDati
' inserts it; any other value means it updates. The delete button removes the row from the store
' that matches the mode, then raises ControlloEliminato so the host can react.
Imports System.Data.SqlClient

Public Class utilizzoMateriale

    ''' <summary>
    ''' Raised only after the delete SQL runs without throwing, and it carries the current
    ''' schedaContenitore.
    ''' </summary>
    Event ControlloEliminato(ByVal sender As utilizzoMateriale, ByVal scheda As Integer)

    Dim selPreparazione, selColtivazione, selRipiena As Boolean
    Dim idRapportino As Integer
    ''' <summary>
    ''' A value of -1 marks an unsaved row. Both insert paths reset it to -1 on failure, so the next
    ''' SalvaDati tries the insert again instead of updating.
    ''' </summary>
    Dim idRecord As Integer
    Dim schedaContenitore As Integer
    Dim datiMateriali As New ArrayList
    Dim dataInserimento As DateTime
    Dim log As New Logger
    Dim idMateriale As Integer
    ''' <summary>
    ''' Chooses the storage path for both saving and deleting; being public, callers can change it
    ''' after construction.
    ''' </summary>
    Public inserimentoOfficina As Boolean
    Dim datiUtilizzoMateriale As New MireRen.UtilizzoMaterialeOfficina


    ''' <summary>
    ''' The new id is max(id)+1, so a table whose highest id is 41 gets 42. If reading the maximum
    ''' throws, the id falls back to 1.
    ''' </summary>
    Private Function InserisciDati() As Integer
        Dim strSql As String
        Dim dbAccess As New Database
        strSql = "select max(id) from utilizzo_materiale"

        Try


            dbAccess.ApriConnessione()
            Dim dr As SqlDataReader
            dr = dbAccess.LeggiDati(strSql)
            dr.Read()
            idRecord = dr.Item(0) + 1
            dr.Close()
            dbAccess.ChiudiConnessione()
        Catch ex As Exception
            dbAccess.ChiudiConnessione()
            idRecord = 1
        End Try

        strSql = "insert into utilizzo_materiale (id, rapportino, materiale, quantita) "
        strSql += "values (" & idRecord
        strSql += ", " & Me.idRapportino
        strSql += ", " & idMateriale
        strSql += ", " & (ConvertiAPunto(Me.cmbQuantita.Text))
        strSql += ")"
        Try
            dbAccess.EseguiSql(strSql)
            ' Returns the new id on success. On failure it returns -1 and idRecord is set back to
            ' -1.
            Return idRecord
        Catch ex As Exception
            idRecord = -1
            Return -1
        End Try

    End Function

    Private Function AggiornaDati() As Integer
        Dim strSql As String
        Dim dbAccess As New Database
        strSql = "update utilizzo_materiale set materiale = " & idMateriale
        strSql += ", quantita = " & ConvertiAPunto(Me.cmbQuantita.Text)
        strSql += " where id = " & idRecord

        Try
            dbAccess.EseguiSql(strSql)
            Return idRecord
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' On success the SQL paths return the record id while the officina paths return 0; every path
    ''' returns -1 on failure.
    ''' </summary>
    Public Function SalvaDati() As Integer
        If Me.inserimentoOfficina Then
            If Me.idRecord = -1 Then
                Return InserisciDatiOfficina()
            Else
                Return AggiornaDatiOfficina()
            End If
        Else
            If Me.idRecord = -1 Then
                Return InserisciDati()
            Else
                Return AggiornaDati()
            End If
        End If

    End Function

    Private Function InserisciDatiOfficina() As Integer
        Dim record As New MireRen.UtilizzoMaterialeOfficina.recordUtilizzoMateriale


        ' idRecord is assigned before the insert so that later saves update this same record; a
        ' failed insert undoes this.
        record.id = datiUtilizzoMateriale.getMaxId
        idRecord = record.id
        record.id_materiale = Me.idMateriale
        record.quantita = Me.cmbQuantita.Text
        record.intervento = Me.idRapportino

        Try
            datiUtilizzoMateriale.InserisciConsumo(record)
            Return 0
        Catch ex As Exception
            idRecord = -1
            Return -1
        End Try

    End Function

    Private Function AggiornaDatiOfficina() As Integer
        Dim record As New MireRen.UtilizzoMaterialeOfficina.recordUtilizzoMateriale


        ' The update is keyed only by idRecord and sets material and quantity; intervento is left
        ' out of the record.
        record.id = idRecord
        record.id_materiale = Me.idMateriale
        record.quantita = Me.cmbQuantita.Text

        Try
            datiUtilizzoMateriale.ModificaConsumo(record)
            Return 0
        Catch ex As Exception
            Return -1
        End Try

    End Function


    ''' <summary>
    ''' Builds the control for an existing record. The list holds "0" followed by 1 to 500, so each
    ''' item's index equals its quantity: a quantita of 12 selects index 12, which holds 12.
    ''' </summary>
    Public Sub New(ByVal idR As Integer, ByVal rapportino As Integer, ByVal scheda As Integer, ByVal id As Integer, ByVal descrizione As String, ByVal giorno As DateTime, ByVal quantita As Integer, Optional ByVal officina As Boolean = False)

        ' Chiamata richiesta da Progettazione.
        InitializeComponent()

        dataInserimento = giorno
        idRapportino = rapportino
        Me.schedaContenitore = scheda
        idMateriale = id
        Me.lblDescrizione.Text = descrizione


        Dim i As Integer

        Dim qta1 As Integer = 1
        Dim qta2 As Integer = 500
        cmbQuantita.Items.Clear()
        cmbQuantita.Items.Add("0")
        Me.cmbQuantita.SelectedIndex = 0
        For i = qta1 To qta2
            'Range qta1 a qta2
            cmbQuantita.Items.Add(i)
            Me.Label4.Visible = False
        Next


        If cmbQuantita.Items.Count >= quantita Then
            cmbQuantita.SelectedIndex = quantita
        End If

        idRecord = idR
        inserimentoOfficina = officina

    End Sub

    ''' <summary>
    ''' Builds the control for a new, unsaved row. idRecord is -1, the quantities run from 0 to 300,
    ''' and 0 is preselected.
    ''' </summary>
    Public Sub New(ByVal rapportino As Integer, ByVal scheda As Integer, ByVal id As Integer, ByVal descrizione As String, ByVal giorno As DateTime, Optional ByVal officina As Boolean = False)

        ' Chiamata richiesta da Progettazione.
        InitializeComponent()

        dataInserimento = giorno
        idRapportino = rapportino
        idRecord = -1
        Me.schedaContenitore = scheda
        idMateriale = id
        Me.lblDescrizione.Text = descrizione


        Dim i As Integer

        Dim qta1 As Integer = 1
        Dim qta2 As Integer = 300
        cmbQuantita.Items.Clear()
        cmbQuantita.Items.Add("0")
        Me.cmbQuantita.SelectedIndex = 0
        For i = qta1 To qta2
            'Range qta1 a qta2
            cmbQuantita.Items.Add(i)
        Next

        inserimentoOfficina = officina
    End Sub


    ''' <summary>
    ''' The table name depends on inserimentoOfficina. Failures are only logged, and the event is
    ''' not raised when the delete throws.
    ''' </summary>
    Private Sub cmdEliminaControllo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaControllo.Click

        Dim strSql As String
        Dim dbAccess As New Database
        If Me.inserimentoOfficina Then
            strSql = "delete from UtilizzoMaterialeOfficina where id = " & idRecord

        Else
            strSql = "delete from utilizzo_materiale where id = " & idRecord
        End If
        Try
            dbAccess.EseguiSql(strSql)
            RaiseEvent ControlloEliminato(Me, Me.schedaContenitore)
        Catch ex As Exception
            Me.log.LogErrore("utilizzoMateriale", "EliminaControllo", ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Changes the scheda value that ControlloEliminato reports when this row is deleted.
    ''' </summary>
    Public Sub AggiornaScheda(ByVal nuovaScheda As Integer)
        Me.schedaContenitore = nuovaScheda
    End Sub

    Private Sub cmdSelezionaMateriale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmSceltaMateriale.Show()
    End Sub

    Private Sub utilizzoMateriale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In demo mode the control is painted light green.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.LightGreen
        End If
    End Sub
End Class
