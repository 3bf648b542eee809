' Lists the production reports for the current shift and date, read from mdlVariabili, in a grid,
' and lets the user open one of them. Load fills the header label, creates the data context and
' calls RefreshGrid. RefreshGrid copies each report from RapportiniRepository into a DataTable and
' binds that table to the grid. The Avanti button passes the selected row's hidden id to
' DettagliRapportino. The Annulla button goes back to the production menu.
Imports LinqDataAccess
Imports LinqDataAccess.Produzione.Repository
Imports LinqDataAccess.Produzione.Model

Public Class RiepilogoRapportini
    ''' <summary>
    ''' Set once in Load and reused by every RefreshGrid call, so RefreshGrid depends on Load having
    ''' run first.
    ''' </summary>
    Private produzioneDataContext As ProduzioneDataModel
    Private repository As New RapportiniRepository

    Private Sub RiepilogoRapportini_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.lblDatiUtente.Text = mdlVariabili.NominativoCapoturno & " - " & mdlVariabili.nomeTurno & " - " & _
                            FormatDateTime(mdlVariabili.DataInserimento, DateFormat.ShortDate)
        ' The context must exist before RefreshGrid runs, because the repository query needs it.
        produzioneDataContext = LinqDALGlobals.Instance.GetNewProduzioneDataContext
        RefreshGrid()
    End Sub

    Public Sub RefreshGrid()
        Dim newRow As DataRow
        Dim dtbDati As New DataTable
        Dim style As New DataGridViewCellStyle
        Dim strOperai As String

        dtbDati.Clear()
        dtbDati.Columns.Add("id", Type.GetType("System.Int32"))
        dtbDati.Columns.Add("data", Type.GetType("System.DateTime"))
        dtbDati.Columns.Add("settimana", Type.GetType("System.Int32"))
        dtbDati.Columns.Add("turno", Type.GetType("System.String"))
        dtbDati.Columns.Add("matCapoturno", Type.GetType("System.String"))
        dtbDati.Columns.Add("nomCapoturno", Type.GetType("System.String"))
        dtbDati.Columns.Add("cantiere", Type.GetType("System.String"))
        dtbDati.Columns.Add("lavoro", Type.GetType("System.String"))
        dtbDati.Columns.Add("coefficiente", Type.GetType("System.Double"))
        dtbDati.Columns.Add("oreTot", Type.GetType("System.Double"))
        dtbDati.Columns.Add("operai", Type.GetType("System.String"))
        dtbDati.Columns.Add("sottoTalco", Type.GetType("System.Boolean"))
        dtbDati.Columns.Add("sottoCemento", Type.GetType("System.Boolean"))

        ' Only reports matching the current shift id and the short insertion date are returned.
        For Each item As rapportino In repository.GetRapportiniByDataETurno(produzioneDataContext, mdlVariabili.idTurnoCorrente, mdlVariabili.DataInserimentoShort)
            newRow = dtbDati.NewRow

            ' Reset for each report. A report with two workers gives "Surname1 Name1; Surname2
            ' Name2; ", trailing separator included. A report with no workers gives an empty
            ' string.
            strOperai = String.Empty
            For Each operaio As cdc_operai In item.cdc_operai
                strOperai += operaio.operaio.cognome & " " & operaio.operaio.nome & "; "
            Next

            With item
                newRow("id") = .id
                newRow("data") = .data
                newRow("settimana") = .settimana
                newRow("turno") = .turno1.nome & " - " & .dettaglio_turno
                newRow("matCapoturno") = .operaio.matricola
                newRow("nomCapoturno") = .operaio.cognome & " " & .operaio.nome
                newRow("cantiere") = .cantiere1.nome
                newRow("lavoro") = .lavoro1.descrizione
                newRow("coefficiente") = .coefficiente
                ' Adds up the hours of every worker on the report. A report with no workers gives
                ' 0.
                newRow("oreTot") = .cdc_operai.Sum(Function(p) p.ore)
                newRow("operai") = strOperai
                ' A null flag counts as False, so the checkbox column never receives DBNull.
                newRow("sottoTalco") = .sotto_talco.HasValue AndAlso .sotto_talco.Value
                newRow("sottoCemento") = .sotto_cemento.HasValue AndAlso .sotto_cemento.Value
            End With

            dtbDati.Rows.Add(newRow)
        Next
        Me.grdRapportini.DataSource = dtbDati
        ' Hides id, settimana, matCapoturno and coefficiente by position. id stays in the table so
        ' that cmdAvanti can still read it.
        Me.grdRapportini.Columns(0).Visible = False
        Me.grdRapportini.Columns(2).Visible = False
        Me.grdRapportini.Columns(4).Visible = False
        Me.grdRapportini.Columns(8).Visible = False
        Me.grdRapportini.Columns(1).HeaderText = "Data"
        Me.grdRapportini.Columns(3).HeaderText = "Turno"
        Me.grdRapportini.Columns(5).HeaderText = "Capoturno"
        Me.grdRapportini.Columns(6).HeaderText = "Cantiere"
        Me.grdRapportini.Columns(7).HeaderText = "Lavoro"
        Me.grdRapportini.Columns(9).HeaderText = "Ore Operai"
        Me.grdRapportini.Columns(10).HeaderText = "Operai"
        Me.grdRapportini.Columns(11).HeaderText = "Sotto talco"
        Me.grdRapportini.Columns(12).HeaderText = "Sotto cemento"

        Me.grdRapportini.AutoResizeColumns()
    End Sub


    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        frmMenuProduzione.Show()
        frmMenuProduzione.WindowState = FormWindowState.Maximized
        Me.Close()
    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        If Me.grdRapportini.SelectedCells.Count > 0 Then
            Dim riga As DataGridViewRow
            Dim idRapportino As Integer

            ' Uses the row of the first selected cell, so when cells in several rows are selected,
            ' only one of those reports is opened.
            riga = Me.grdRapportini.Rows(Me.grdRapportini.SelectedCells(0).RowIndex)
            idRapportino = Int(riga.Cells("id").Value)

            With DettagliRapportino
                .MdiParent = frmMain
                .IdRapportino = idRapportino
                .Show()
                .WindowState = FormWindowState.Maximized
            End With

            ' Hidden rather than closed, so this form instance and its data context stay alive
            ' while the detail form is shown.
            Me.Hide()
        Else
            MessageBox.Show("Selezionare un rapportino!", "Impossibile proseguire", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
