''' <summary>
''' Lets the user attach up to six available workers to a report, each shown as a lavoroOperai
''' control inside grdOperai. RefreshOperai queries the workers present on DataInserimento in the
''' current shift who have fewer than 8 hours, leaves out the shift leader and anyone already listed
''' in datiInseriti, and fills datiOperai and cmbOperai in step. Adding or removing a control
''' updates datiInseriti and numeroControlli, then calls RefreshOperai again. cmdAvanti saves every
''' control, writes the running hour total to the report, and moves to DettagliRapportino when
''' CaricaDati set edit mode, otherwise to frmDatiPale.
''' </summary>
Public Class frmOreOperai
    Const maxControlli As Integer = 6
    ''' <summary>
    ''' Holds datiOperaio values in the same order as the cmbOperai items, so a combo index is also
    ''' an index into this list.
    ''' </summary>
    Private datiOperai As New ArrayList
    ''' <summary>
    ''' Matricola strings of workers that already have a control. RefreshOperai leaves them out of
    ''' the combo, and EliminaControllo removes them by value.
    ''' </summary>
    Private datiInseriti As New ArrayList
    Private Structure datiOperaio
        Dim matricola, cognome, nome As String
        ''' <summary>
        ''' Computed as 8 minus ore_tot, so a worker with 5.5 hours already booked gets 2.5.
        ''' </summary>
        Dim oreRimanenti As Double
    End Structure
    Dim log As New PMControls.Logger
    Private numeroControlli As Integer
    ''' <summary>
    ''' Only CaricaDati sets this. cmdAvanti reads it to choose the next form.
    ''' </summary>
    Private modModifica As Boolean
    ''' <summary>
    ''' Builds one control per worker already linked to an existing report and takes the report id
    ''' from it. It then hides the back button, because there is no earlier step to return to while
    ''' editing.
    ''' </summary>
    Public Sub CaricaDati(ByVal rapportino As LinqDataAccess.Produzione.Model.rapportino)
        Dim ctrl As PMControls.lavoroOperai
        grdOperai.Controls.Clear()
        ' The limit in cmdAggiungi_Click counts from these loaded controls.
        numeroControlli = 0
        idRapportino = rapportino.id
        For Each opera In rapportino.cdc_operai
            ctrl = New PMControls.lavoroOperai(opera.id, rapportino.data)
            AddHandler ctrl.ControlloEliminato, AddressOf EliminaControllo
            grdOperai.Controls.Add(ctrl)
            numeroControlli += 1
            datiInseriti.Add(opera.matricola)
        Next
        RefreshOperai()
        modModifica = True
        cmdIndietro.Visible = False
    End Sub
    Public Sub RefreshTitolo()
        lblDatiUtente.Text = (NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate) & " - " & descrizioneCantiere & " - " & descrizioneLavoro)
    End Sub
    Public Sub RefreshOperai()
        'prelevo i dati relativi agli operai ancora disponibili
        Dim sql As String
        Dim db As New Database
        Dim dati As SqlClient.SqlDataReader
        Dim operaio As datiOperaio
        Dim tmp As String
        Dim present As Boolean
        datiOperai.Clear()
        cmbOperai.Items.Clear()
        Dim i As Integer = 0
        'prelevo solo gli operai disponibili
        If tipoLavoro = "MANUTENZIONE" Then

            sql = "select operaio.matricola, cognome, nome, ore_tot "
            sql &= "from operaio, presenza, stato_presenza "
            sql &= "where operaio.matricola = presenza.matricola "
            sql &= "and data = '" & RestituisciData(DataInserimento, True) & "' and stato_presenza.manutenzione = 1 "
            sql &= " and operaio.matricola <> '" & matCapoturno.Replace("'", "''") & "' and stato_presenza.id_stato = presenza.stato"
            sql &= " and ore_tot < 8 and presenza.turno = " & idTurnoCorrente

        Else

            sql = "select operaio.matricola, cognome, nome, ore_tot "
            sql &= "from operaio, presenza, stato_presenza "
            sql &= "where operaio.matricola = presenza.matricola "
            sql &= "and data = '" & RestituisciData(DataInserimento, True) & "' and stato_presenza.carica_operaio = 1 "
            sql &= " and operaio.matricola <> '" & matCapoturno.Replace("'", "''") & "' and stato_presenza.id_stato = presenza.stato"
            sql &= " and ore_tot < 8 and presenza.turno = " & idTurnoCorrente

        End If
        Try
            db.ApriConnessione()
            dati = db.LeggiDati(sql)
            While dati.Read
                operaio.matricola = dati.Item("matricola")
                operaio.cognome = dati.Item("cognome")
                operaio.nome = dati.Item("nome")
                operaio.oreRimanenti = 8 - dati.Item("ore_tot")
                present = False
                ' Linear scan over the matricole already inserted. A match hides the worker from
                ' the combo.
                For Each tmp In datiInseriti
                    If tmp = operaio.matricola Then
                        present = True
                    End If
                Next
                If Not present Then
                    ' i equals the number of items already added, so Insert appends here. This
                    ' keeps list position and combo position the same.
                    datiOperai.Insert(i, operaio)
                    cmbOperai.Items.Add(operaio.matricola & "  -  " & operaio.cognome & " " & operaio.nome)
                    i += 1
                End If
            End While
            dati.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("frmOreOperai", "RefreshOperai", ex.Message)
        End Try

    End Sub
    Private Sub frmOreOperai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshOperai()
        RefreshTitolo()
    End Sub

    Private Sub cmdAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiungi.Click
        ' The cap is six, counting both loaded and added controls.
        If numeroControlli >= maxControlli Then
            MsgBox("Numero massimo di operai inseribili raggiunto", MsgBoxStyle.Information, "Già inseriti " & maxControlli & " operai")
        Else
            Dim ctrl As PMControls.lavoroOperai
            ' The button is enabled only while SelectedIndex is above -1, so this index points
            ' into datiOperai.
            Dim operaio As datiOperaio = datiOperai(cmbOperai.SelectedIndex)
            ctrl = New PMControls.lavoroOperai(operaio.matricola, operaio.cognome, operaio.nome, DataInserimento, idRapportino, operaio.oreRimanenti, False)
            AddHandler ctrl.ControlloEliminato, AddressOf EliminaControllo
            grdOperai.Controls.Add(ctrl)
            numeroControlli += 1
            datiInseriti.Add(operaio.matricola)
            ' RefreshOperai clears the combo selection, so the button stays disabled until the
            ' user picks another worker.
            RefreshOperai()
            cmdAggiungi.Enabled = False
        End If
    End Sub
    Private Sub EliminaControllo(ByVal sender As PMControls.lavoroOperai, ByVal matricola As String)
        grdOperai.Controls.Remove(sender)
        ' The handler is detached before disposal so the disposed control keeps no link to this
        ' form.
        RemoveHandler sender.ControlloEliminato, AddressOf EliminaControllo
        sender.Dispose()
        numeroControlli -= 1
        datiInseriti.Remove(matricola)
        RefreshOperai()
    End Sub
    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        Dim ctrl As PMControls.lavoroOperai
        Dim risultato As Integer
        Dim oreTot As Double = 0
        Dim db As New Database
        Dim sql As String
        ' SalvaDati returns -2 for incomplete data and -1 for an error. The loop stops at the
        ' first failure, and any controls already processed stay saved.
        For Each ctrl In grdOperai.Controls
            risultato = ctrl.SalvaDati
            If risultato = -2 Then
                MsgBox("Dati incompleti, compilare tutti i campi e riprovare.", MsgBoxStyle.Information, "Dati mancanti")
                Exit Sub
            ElseIf risultato = -1 Then
                MsgBox("Errore nell'inserimento dei dati relativi al lavoro degli operai!", MsgBoxStyle.Critical, "Errore inserimento")
                Exit Sub
            Else
                oreTot += ctrl.RestituisciOre

                ' oreTot is cumulative and the update runs once per control, so the last write
                ' holds the full sum. With 3 and 4.5 hours it writes 3, then 7.5.
                sql = "update rapportino set ore_tot = " & ConvertiAPunto(oreTot.ToString)
                sql &= " where id = " & idRapportino
                db.EseguiSql(sql)

            End If
        Next
        If modModifica Then
            DettagliRapportino.RefreshOperai()
            DettagliRapportino.MdiParent = frmMain
            DettagliRapportino.Show()
            DettagliRapportino.WindowState = FormWindowState.Maximized
            ' In edit mode this form is closed, while in the creation flow it is only hidden.
            Me.Close()
        Else
            frmDatiPale.MdiParent = frmMain
            frmDatiPale.Show()
            frmDatiPale.WindowState = FormWindowState.Maximized
            Me.Hide()
        End If


    End Sub

    Private Sub cmbOperai_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOperai.SelectedIndexChanged
        If cmbOperai.SelectedIndex > -1 Then
            cmdAggiungi.Enabled = True
        Else
            cmdAggiungi.Enabled = False
        End If
    End Sub

    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        ' Before returning to DatiLavoro, its edit flag is set.
        DatiLavoro.ModModifica = True
        DatiLavoro.Show()
        DatiLavoro.WindowState = FormWindowState.Maximized
        Me.Hide()
    End Sub

    Private Sub frmOreOperai_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        WindowState = FormWindowState.Maximized
        ' Reloads the available workers each time the form is shown. A DemoVersion setting turns
        ' the background dark green.
        RefreshOperai()
        If CBool(My.Settings.Item("DemoVersion")) Then
            BackColor = Color.DarkGreen
        End If
    End Sub
End Class
