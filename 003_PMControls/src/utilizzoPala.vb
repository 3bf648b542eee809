' A user control that edits one shovel-usage row of the estrazione table for a shift report. Each
' constructor calls InitCombo, which first loads the active shovels into datiPale and cmbPala in
' the same order, so a cmbPala index also indexes datiPale. SalvaDati then inserts or updates
' depending on whether idRecord is -1. The delete button removes the row and raises
' ControlloEliminato with schedaCorrente so the host can drop the control. RestituisciProduzione
' computes tonnage from the selected shovel's per-bucket tonnage and the whole-bucket counts.
Imports MireRen.Database
Imports MireRen.Logger
Public Class utilizzoPala
    ''' <summary>
    ''' Hours run from 0.5 to 8.0 in steps of 0.5, giving 16 entries after the 0.0 placeholder at
    ''' index 0.
    ''' </summary>
    Private Const minOre As Double = 0.5
    Private Const maxOre As Double = 8.0
    Private Const incOre As Double = 0.5
    ''' <summary>
    ''' Bucket counts run from 1 to 275, listed after the 0.0 placeholder at index 0.
    ''' </summary>
    Private Const minBenne As Integer = 1
    Private Const maxBenne As Integer = 275
    ''' <summary>
    ''' Holds DatiPala values in the same order as cmbPala items, so every lookup uses
    ''' cmbPala.SelectedIndex as the index here.
    ''' </summary>
    Private datiPale As New ArrayList
    Private log As New Logger
    Private schedaCorrente As Integer
    Private idRapportino As Integer
    ''' <summary>
    ''' -1 means the row is not yet in the database; after a successful insert it holds the new id,
    ''' so later saves become updates.
    ''' </summary>
    Private idRecord As Integer
    Private produzione As Double
    ''' <summary>
    ''' Used as a percentage, divided by 100, on grey production, and stored with the row.
    ''' </summary>
    Private coefficienteGrigio As Double
    Private dataInserimento As DateTime
    ''' <summary>
    ''' Set by the edit constructor or by InserisciDati, and written back by AggiornaDati.
    ''' </summary>
    Private tonsBenna As Double
    ''' <summary>
    ''' Raised only after a successful delete; it passes this control and the current tab number.
    ''' </summary>
    Public Event ControlloEliminato(ByRef utilizzoPala As utilizzoPala, ByVal scheda As Integer)

    Private Structure DatiPala
        Public id As Integer
        Public descrizione As String
        Public tonnellate As Double
    End Structure

    ''' <summary>
    ''' Changes the tab number that ControlloEliminato reports.
    ''' </summary>
    Public Sub AggiornaScheda(ByVal scheda As Integer)
        schedaCorrente = scheda
    End Sub

    Private Sub CaricaPale()
        Dim sql As String
        Dim db As New Database
        Dim datoPala As DatiPala

        cmbPala.Items.Clear()

        ' The order by posizione clause fixes the combo order, which datiPale must mirror.
        sql = "select id, descrizione, tonnellate from macchine where tipo = 'Pala' and attiva = 1 and visibile_capiturno = 1 order by posizione"
        db.ApriConnessione()
        Try

            Dim reader As SqlClient.SqlDataReader = db.LeggiDati(sql)
            Dim i As Integer = 0
            Do While reader.Read
                datoPala.id = CType(reader("id"), Integer)
                datoPala.descrizione = reader("descrizione")
                datoPala.tonnellate = reader("tonnellate")
                ' i counts the rows read, so Insert at i appends and keeps datiPale aligned with
                ' cmbPala.
                datiPale.Insert(i, datoPala)
                cmbPala.Items.Add(datoPala.descrizione)
                i += 1
            Loop
            reader.Close()
            db.ChiudiConnessione()

        Catch ex As Exception
            ' The error is logged and not rethrown, so the control keeps the shovels read before
            ' the failure.
            log.LogErrore("utilizzoPala", "CaricaPale", "Errore caricamento pale da database")
        End Try

    End Sub

    ''' <summary>
    ''' Edit constructor: each quantity is split into a whole part and a two-digit decimal string,
    ''' e.g. bianco 12.35 selects 12 and "35". The shovel combo is then locked.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal rapportino As Integer, ByVal scheda As Integer, ByVal coefficiente As Double,
                   ByVal pala As String, ByVal bianco As Double, ByVal grigio As Double, ByVal doc As Double,
                   ByVal sterile As Double, ByVal sterileTalcoso As Double, ByVal ore As Double, ByVal tonnellate As Double)
        ' chiamata al designer
        InitializeComponent()
        ' Aggiungere le istruzioni di inizializzazione dopo la chiamata iniziale a InitializeComponent().
        idRapportino = rapportino
        schedaCorrente = scheda
        coefficienteGrigio = coefficiente
        tonsBenna = tonnellate
        idRecord = id
        InitCombo()
        cmbPala.SelectedItem = pala
        cmbOre.SelectedItem = ore
        ' Int returns a Double, which matches the Double items InitCombo adds, so SelectedItem
        ' finds the entry.
        cmbBianco.SelectedItem = Int(bianco)
        cmbDecimaliBianco.SelectedItem = GetDecimalString(bianco)
        cmbGrigio.SelectedItem = Int(grigio)
        cmbDecimaliGrigio.SelectedItem = GetDecimalString(grigio)
        cmbDoc.SelectedItem = Int(doc)
        cmbDecimaliDoc.SelectedItem = GetDecimalString(doc)
        cmbSterile.SelectedItem = Int(sterile)
        cmbDecimaliSterile.SelectedItem = GetDecimalString(sterile)
        cmbSterileTalcoso.SelectedItem = Int(sterileTalcoso)
        cmbDecimaliSterileTalcoso.SelectedItem = GetDecimalString(sterileTalcoso)
        cmbPala.Enabled = False
    End Sub
    Private Function GetDecimalString(ByVal input As Double) As String
        ' Rounding the fraction to two places first absorbs float error: 12.35 gives about 0.35,
        ' then 35, then "35"; 3.05 gives "5", padded to "05".
        Dim retVal As String = Int(Math.Round(Math.Round(input - Int(input), 2) * 100)).ToString
        If retVal.Length < 2 Then
            retVal = retVal.PadLeft(2, "0")
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Locks both the whole and decimal combos for talc waste.
    ''' </summary>
    Public Sub DisabilitaSterileTalcoso()
        cmbSterileTalcoso.Enabled = False
        cmbDecimaliSterileTalcoso.Enabled = False
    End Sub
    ''' <summary>
    ''' CaricaPale runs first. Index 0 of each quantity combo is 0.0, and the decimal combos hold
    ''' "00" to "99", so index equals value.
    ''' </summary>
    Private Sub InitCombo()
        Dim i As Double

        CaricaPale()
        cmbBianco.Items.Clear()
        cmbDoc.Items.Clear()
        cmbGrigio.Items.Clear()
        cmbOre.Items.Clear()
        cmbSterile.Items.Clear()
        cmbSterileTalcoso.Items.Clear()


        cmbBianco.Items.Add(0.0)
        cmbBianco.SelectedIndex = 0
        cmbDoc.Items.Add(0.0)
        cmbDoc.SelectedIndex = 0
        cmbGrigio.Items.Add(0.0)
        cmbGrigio.SelectedIndex = 0
        cmbOre.Items.Add(0.0)
        cmbOre.SelectedIndex = 0
        cmbSterile.Items.Add(0.0)
        cmbSterile.SelectedIndex = 0
        cmbSterileTalcoso.Items.Add(0.0)
        cmbSterileTalcoso.SelectedIndex = 0
        ' benne
        i = minBenne
        ' The counter is a Double, so the bucket items are Doubles, matching the Int values the
        ' edit constructor selects.
        Do While i <= maxBenne
            cmbBianco.Items.Add(i)
            cmbDoc.Items.Add(i)
            cmbGrigio.Items.Add(i)
            cmbSterile.Items.Add(i)
            cmbSterileTalcoso.Items.Add(i)
            i += 1
        Loop
        ' ore
        i = minOre
        ' 0.5 is exact in binary, so the loop lands exactly on 8.0 and includes it.
        Do While i <= maxOre
            cmbOre.Items.Add(i)
            i += incOre
        Loop
        ' decimali
        Dim j As Integer = 0
        ' Two-digit strings let the SQL append them directly after a decimal point.
        Do While j <= 99
            If j < 10 Then
                cmbDecimaliBianco.Items.Add("0" + j.ToString())
                cmbDecimaliDoc.Items.Add("0" + j.ToString())
                cmbDecimaliGrigio.Items.Add("0" + j.ToString())
                cmbDecimaliSterile.Items.Add("0" + j.ToString())
                cmbDecimaliSterileTalcoso.Items.Add("0" + j.ToString())
            Else
                cmbDecimaliBianco.Items.Add(j.ToString())
                cmbDecimaliDoc.Items.Add(j.ToString())
                cmbDecimaliGrigio.Items.Add(j.ToString())
                cmbDecimaliSterile.Items.Add(j.ToString())
                cmbDecimaliSterileTalcoso.Items.Add(j.ToString())
            End If
            j += 1
        Loop
        cmbDecimaliBianco.SelectedIndex = 0
        cmbDecimaliDoc.SelectedIndex = 0
        cmbDecimaliGrigio.SelectedIndex = 0
        cmbDecimaliSterile.SelectedIndex = 0
        cmbDecimaliSterileTalcoso.SelectedIndex = 0
    End Sub
    ' Nuovo inserimento
    Public Sub New(ByVal rapportino As Integer, ByVal scheda As Integer, ByVal coefficiente As Double, ByVal giorno As DateTime)
        ' chiamata al designer
        InitializeComponent()
        ' Aggiungere le istruzioni di inizializzazione dopo la chiamata iniziale a InitializeComponent().
        idRapportino = rapportino
        dataInserimento = giorno
        schedaCorrente = scheda
        coefficienteGrigio = coefficiente
        ' Marks a new record, so the first SalvaDati inserts.
        idRecord = -1
        InitCombo()
        Dim tons As Double

    End Sub
    Public Function SalvaDati() As Integer
        ' Returns -2 when no shovel is chosen or the hours are still at the 0.0 placeholder.
        If cmbPala.SelectedIndex = -1 Or cmbOre.SelectedIndex = 0 Then
            ' dati non completi per il salvataggio
            Return -2
        End If

        If idRecord = -1 Then
            Return InserisciDati()
        Else
            Return AggiornaDati()
        End If
    End Function
    ''' <summary>
    ''' Uses only the whole-bucket combos, so decimal parts are ignored. Example: 10 t per bucket,
    ''' bianco 5, grigio 4, coefficient 50, doc 0 gives 50 + 20 + 0 = 70. A shovel must be selected,
    ''' or the index -1 lookup throws.
    ''' </summary>
    Public Function RestituisciProduzione() As Double
        Dim pala As DatiPala = CType(datiPale.Item(cmbPala.SelectedIndex), DatiPala)
        Dim produzioneBianco As Double = pala.tonnellate * cmbBianco.Text
        Dim produzioneGrigio As Double = pala.tonnellate * cmbGrigio.Text * coefficienteGrigio / 100
        Dim produzioneDoc As Double = pala.tonnellate * cmbDoc.Text
        Dim produzione As Double = produzioneBianco + produzioneGrigio + produzioneDoc
        Return produzione
    End Function

    ''' <summary>
    ''' Returns idRecord on success or -1 on failure; the failure is not logged here.
    ''' </summary>
    Public Function AggiornaDati() As Integer
        Dim retVal As Integer
        Dim sql As String
        Dim db As New Database
        Dim pala As DatiPala = CType(datiPale.Item(cmbPala.SelectedIndex), DatiPala)
        sql = "update estrazione set pala = " + pala.id.ToString()
        sql += ", ore = " + mdlFunzioni.ConvertiAPunto(cmbOre.Text)
        ' Whole and decimal parts are joined as text, e.g. "12" + "." + "35" becomes 12.35 in the
        ' statement.
        sql += ", bianco = " + mdlFunzioni.ConvertiAPunto(cmbBianco.Text) + "." + cmbDecimaliBianco.Text
        sql += ", grigio = " + mdlFunzioni.ConvertiAPunto(cmbGrigio.Text) + "." + cmbDecimaliGrigio.Text
        sql += ", doc = " + mdlFunzioni.ConvertiAPunto(cmbDoc.Text) + "." + cmbDecimaliDoc.Text
        sql += ", sterile = " + mdlFunzioni.ConvertiAPunto(cmbSterile.Text) + "." + cmbDecimaliSterile.Text
        sql += ", sterile_talcoso = " + mdlFunzioni.ConvertiAPunto(cmbSterileTalcoso.Text) + "." + cmbDecimaliSterileTalcoso.Text
        ' An update writes the bucket tonnage passed to the constructor or kept by the insert. An
        ' insert writes the tonnage read from the machine table.
        sql += ", tonnellateBenna = " + mdlFunzioni.ConvertiAPunto(tonsBenna.ToString())
        sql += ", coefficiente = " + mdlFunzioni.ConvertiAPunto(coefficienteGrigio.ToString())
        sql += " where id = " + idRecord.ToString()
        Try
            db.EseguiSql(sql)
            retVal = idRecord
        Catch ex As Exception
            retVal = -1
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' The new id is the current max(id) plus 1. If reading it fails, for instance when max returns
    ''' NULL on an empty table, the id falls back to 1.
    ''' </summary>
    Private Function InserisciDati() As Integer
        Dim retVal As Integer
        Dim sql As String
        Dim db As New Database
        Dim pala As DatiPala = CType(datiPale.Item(cmbPala.SelectedIndex), DatiPala)
        Dim reader As SqlClient.SqlDataReader
        sql = "select max(id) from estrazione"
        db.ApriConnessione()
        Try
            reader = db.LeggiDati(sql)
            reader.Read()
            idRecord = reader.Item(0) + 1
            reader.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            idRecord = 1
        End Try
        ' inserisce i dati
        sql = "insert into estrazione (id, rapportino, pala, ore, bianco, grigio, doc, sterile, sterile_talcoso, tonnellateBenna, coefficiente) "
        sql += "values (" + idRecord.ToString()

        sql += ", " + idRapportino.ToString()
        sql += ", " + pala.id.ToString()
        sql += ", " + mdlFunzioni.ConvertiAPunto(cmbOre.Text)
        sql += ", " + mdlFunzioni.ConvertiAPunto(cmbBianco.Text) + "." + cmbDecimaliBianco.Text
        sql += ", " + mdlFunzioni.ConvertiAPunto(cmbGrigio.Text) + "." + cmbDecimaliGrigio.Text
        sql += ", " + mdlFunzioni.ConvertiAPunto(cmbDoc.Text) + "." + cmbDecimaliDoc.Text
        sql += ", " + mdlFunzioni.ConvertiAPunto(cmbSterile.Text) + "." + cmbDecimaliSterile.Text
        sql += ", " + mdlFunzioni.ConvertiAPunto(cmbSterileTalcoso.Text) + "." + cmbDecimaliSterileTalcoso.Text
        sql += ", " + mdlFunzioni.ConvertiAPunto(pala.tonnellate.ToString())
        ' Keeps the tonnage just inserted so later updates write the same value.
        tonsBenna = pala.tonnellate
        sql += ", " + mdlFunzioni.ConvertiAPunto(coefficienteGrigio.ToString())
        sql += ")"
        Try
            db.EseguiSql(sql)
            retVal = idRecord
        Catch ex As Exception
            log.LogErrore("utilizzoPala", "InserisciDati", "Errore salvataggio dati pala")
            ' Resetting to -1 makes the next SalvaDati try an insert again.
            idRecord = -1
            retVal = -1
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' The button is disabled before the delete, which blocks repeat clicks; it stays disabled if
    ''' the delete fails.
    ''' </summary>
    Private Sub cmdEliminaControllo_Click(sender As Object, e As EventArgs) Handles cmdEliminaControllo.Click
        Dim sql As String
        Dim db As New Database

        cmdEliminaControllo.Enabled = False
        sql = "delete from estrazione where id = " + idRecord.ToString()
        Try
            db.EseguiSql(sql)
            RaiseEvent ControlloEliminato(Me, schedaCorrente)
        Catch ex As Exception
            log.LogErrore("utilizzoPala", "EliminaControllo", ex.Message)
        End Try
    End Sub

    Private Sub utilizzoPala_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A DemoVersion setting tints the control light green.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.LightGreen
        End If
    End Sub
End Class
