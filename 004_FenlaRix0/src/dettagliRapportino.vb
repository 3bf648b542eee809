' Shows one shift report (rapportino) in six read-only grids: workers, loaders, machines, fill
' trucks, consumable materials and explosives. From here the user can open the matching edit form
' or print the whole report through Excel. Setting IdRapportino is what loads everything:
' RicaricaDati fetches the entity through a new data context into the shared rapportino field,
' then each Carica routine turns one of its child collections into a DataTable bound to a grid.
' The Refresh methods repeat that fetch but rebuild only one grid. Each edit button passes the
' same rapportino entity to another form and hides this one, and the print button walks the same
' collections to fill and print a worksheet.
Imports LinqDataAccess.Produzione.Repository
Imports LinqDataAccess.Produzione.Model
Imports LinqDataAccess
Public Class DettagliRapportino
    ''' <summary>
    ''' Datacontext
    ''' </summary>
    ''' <remarks></remarks>
    Dim produzioneDataContext As ProduzioneDataModel

    ''' <summary>
    ''' Repository dei rapportini
    ''' </summary>
    ''' <remarks></remarks>
    Dim repository As New RapportiniRepository

    ''' <summary>
    ''' Id del rapportino dove caricare i dettagli
    ''' </summary>
    ''' <remarks></remarks>
    Dim _idRapportino As Integer

    ''' <summary>
    ''' Rapportino caricato
    ''' </summary>
    ''' <remarks></remarks>
    Dim rapportino As rapportino
#Region "Eventi della form"
    ''' <summary>
    ''' Only fills the header label; report data is loaded when IdRapportino is set, not here. The
    ''' label joins the shift leader's name, the shift name and the insertion date in short date
    ''' form, separated by " - ".
    ''' </summary>
    Private Sub DettagliRapportino_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - " & nomeTurno & " - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)
    End Sub
    Private Sub DettagliRapportino_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Keeps the six section boxes 50 pixels narrower than the form so they stretch with the
        ' window; a 1000-pixel-wide form gives 950-pixel boxes.
        DatiPersonale.Width = Me.Width - 50

        BoxDatiEsplosivo.Width = Me.Width - 50
        BoxDatiMacchine.Width = Me.Width - 50
        BoxDatiMateriali.Width = Me.Width - 50
        BoxDatiMezzi.Width = Me.Width - 50
        DatiPale.Width = Me.Width - 50
    End Sub
#End Region
#Region "Propieta della form"

    ''' <summary>
    ''' Proprieta per avere accesso all'idrapportino dall'esterno
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IdRapportino() As Integer
        Get
            Return _idRapportino
        End Get
        Set(ByVal value As Integer)
            ' Assigning the id triggers the whole load, and the order matters: every Carica
            ' routine reads rapportino, which RicaricaDati must fill first.
            _idRapportino = value
            ' If loading fails, rapportino is set to Nothing, and each section below then shows
            ' its own error message.
            RicaricaDati()

            ' Each loader has its own Try, so a failure in one section still lets the remaining
            ' grids load.
            CaricaOperai()
            CaricaPale()
            CaricaMacchine()
            CaricaMezzi()
            CaricaMateriali()
            CaricaEsplosivi()
        End Set
    End Property
#End Region
#Region "Carica form"
    ''' <summary>
    ''' Ricarica i dati del rapportino con id in _IdRapportino
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RicaricaDati()
        Try
            ' A fresh data context is taken on every reload instead of reusing the previous one,
            ' and the field keeps it alongside the entity it returned.
            produzioneDataContext = LinqDALGlobals.Instance.GetNewProduzioneDataContext()
            rapportino = repository.GetRapportinoById(produzioneDataContext, _idRapportino)
        Catch ex As Exception
            ' Clearing the field ensures no report from an earlier id remains loaded after a
            ' failed fetch.
            rapportino = Nothing
            MessageBox.Show("Errore caricamento dati rapportino", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Carica i dati degli operai di questo rapportino
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CaricaOperai()
        Try
            Dim operai As New DataTable
            Dim righe As DataRow
            Dim stile As New DataGridViewCellStyle

            ' The grid addresses columns by position, so this Add order fixes the indexes: 0 id, 1
            ' matricola, 2 nominativo, 3 ore, 4 db.
            operai.Columns.Add("id", Type.GetType("System.Int32"))
            operai.Columns.Add("matricola", Type.GetType("System.String"))
            operai.Columns.Add("nominativo", Type.GetType("System.String"))
            operai.Columns.Add("ore", Type.GetType("System.Double"))
            operai.Columns.Add("db", Type.GetType("System.Double"))

            ' One table row per cdc_operai entry; an empty collection gives a table with columns
            ' but no rows.
            For Each cdcope As cdc_operai In rapportino.cdc_operai
                righe = operai.NewRow
                With cdcope
                    righe("id") = .id
                    righe("matricola") = .matricola
                    ' The display name is surname, a space, then first name, read through the
                    ' linked operaio record.
                    righe("nominativo") = .operaio.cognome & " " & .operaio.nome
                    righe("ore") = .ore
                    righe("db") = .dB

                    operai.Rows.Add(righe)
                End With
            Next

            ' Binding a newly built table replaces whatever the grid showed, so a refresh rebuilds
            ' the rows from scratch rather than merging them.
            grdPersonale.DataSource = operai

            ' The id column stays in the data but is hidden from the user.
            grdPersonale.Columns(0).Visible = False
            grdPersonale.Columns(1).HeaderText = "Matricola"
            grdPersonale.Columns(2).HeaderText = "Nominativo"
            grdPersonale.Columns(3).HeaderText = "Ore"
            grdPersonale.Columns(4).HeaderText = "Rumore (dB)"


            stile.Alignment = DataGridViewContentAlignment.MiddleRight

            ' A single style object is shared by the two numeric columns, ore and db, to
            ' right-align them.
            For i As Integer = 3 To 4
                grdPersonale.Columns(i).DefaultCellStyle = stile
            Next

            grdPersonale.AutoResizeColumns()
        Catch ex As Exception
            MessageBox.Show("Errore caricamento dati operai", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Carica i dati delle pale di questo rapportino
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CaricaPale()
        Try
            Dim pale As New DataTable
            Dim righe As DataRow
            Dim stile As New DataGridViewCellStyle

            ' Indexes 0 id through 7 totale must match the HeaderText and alignment indexes used
            ' below.
            pale.Columns.Add("id", Type.GetType("System.Int32"))
            pale.Columns.Add("pala", Type.GetType("System.String"))
            pale.Columns.Add("ore", Type.GetType("System.Double"))
            pale.Columns.Add("bianco", Type.GetType("System.Double"))
            pale.Columns.Add("grigio", Type.GetType("System.Double"))
            pale.Columns.Add("doc", Type.GetType("System.Double"))
            pale.Columns.Add("sterile", Type.GetType("System.Double"))
            pale.Columns.Add("totale", Type.GetType("System.Double"))

            For Each estr As estrazione In rapportino.estrazione
                righe = pale.NewRow
                With estr
                    righe("id") = .id
                    righe("pala") = .macchine.descrizione
                    righe("ore") = .ore
                    righe("bianco") = .bianco
                    righe("grigio") = .grigio
                    righe("doc") = .doc
                    righe("sterile") = .sterile

                    ' Tonnage per loader: bianco and doc buckets count at the machine's full
                    ' tonnellate, grigio buckets are scaled by the report's coefficiente read as a
                    ' percentage, and sterile is left out. Example: bianco 10, grigio 4, doc 2,
                    ' tonnellate 5, coefficiente 80 gives 50 + 16 + 10 = 76, formatted to two
                    ' decimals. tonnellate is nullable and read with .Value, so a machine with no
                    ' tonnellate throws and the whole loaders grid ends in the error message.
                    righe("totale") = FormatNumber(((.bianco * .macchine.tonnellate.Value) + (.grigio * (rapportino.coefficiente / 100) * .macchine.tonnellate.Value)) + (.doc * .macchine.tonnellate.Value), 2)

                    pale.Rows.Add(righe)
                End With
            Next

            grdPale.DataSource = pale

            grdPale.Columns(0).Visible = False
            grdPale.Columns(1).HeaderText = "Pala"
            grdPale.Columns(2).HeaderText = "Ore"

            grdPale.Columns(3).HeaderText = "Benne Bianco"
            grdPale.Columns(4).HeaderText = "Benne Grigio"
            grdPale.Columns(5).HeaderText = "Benne DOC"
            grdPale.Columns(6).HeaderText = "Sterile"
            grdPale.Columns(7).HeaderText = "Totale tonnellate"

            stile.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Every column from ore to totale is numeric and right-aligned; only the hidden id and
            ' the loader name keep the default style.
            For i As Integer = 2 To 7
                grdPale.Columns(i).DefaultCellStyle = stile
            Next

            grdPale.AutoResizeColumns()
        Catch ex As Exception
            MessageBox.Show("Errore caricamento dati pale", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Carica le macchine utilizzate
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CaricaMacchine()
        Try
            Dim macchine As New DataTable
            Dim righe As DataRow
            Dim stile As New DataGridViewCellStyle

            ' Three columns only: hidden id, the machine description from the linked macchine
            ' record, and hours.
            macchine.Columns.Add("id", Type.GetType("System.Int32"))
            macchine.Columns.Add("macchina", Type.GetType("System.String"))
            macchine.Columns.Add("ore", Type.GetType("System.Double"))

            For Each mac As utilizzo_macchine In rapportino.utilizzo_macchine
                righe = macchine.NewRow
                With mac
                    righe("id") = .id
                    righe("macchina") = .macchine.descrizione
                    righe("ore") = .ore
                End With
                macchine.Rows.Add(righe)
            Next

            grdMacchine.DataSource = macchine

            grdMacchine.Columns(0).Visible = False
            grdMacchine.Columns(1).HeaderText = "Macchina"
            grdMacchine.Columns(2).HeaderText = "Ore"

            stile.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Only the ore column, index 2, is numeric and right-aligned.
            grdMacchine.Columns(2).DefaultCellStyle = stile

            grdMacchine.AutoResizeColumns()
        Catch ex As Exception
            MessageBox.Show("Errore caricamento dati macchine", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Carica i dati dei camion ripieni
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CaricaMezzi()

        Try
            Dim mezzi As New DataTable
            Dim righe As DataRow
            Dim stile As New DataGridViewCellStyle

            mezzi.Columns.Add("id", Type.GetType("System.Int32"))
            mezzi.Columns.Add("mezzo", Type.GetType("System.String"))
            mezzi.Columns.Add("ore", Type.GetType("System.Double"))
            mezzi.Columns.Add("viaggi", Type.GetType("System.Double"))
            mezzi.Columns.Add("ripiena", Type.GetType("System.Double"))

            ' Reads the ripiena collection one row per truck entry, whatever the job type; the
            ' work-type check exists only in the mezzi edit button.
            For Each mac As ripiena In rapportino.ripiena
                righe = mezzi.NewRow
                With mac
                    righe("id") = .id
                    righe("mezzo") = .macchine.descrizione
                    righe("ore") = .ore
                    righe("viaggi") = .viaggi
                    ' Filled volume is trips times the truck's mq value: 12 trips with mq 8 give
                    ' 96, shown under the Ripiena (mc) header.
                    righe("ripiena") = .viaggi * .macchine.mq

                End With
                mezzi.Rows.Add(righe)
            Next

            grdMezzi.DataSource = mezzi

            grdMezzi.Columns(0).Visible = False
            grdMezzi.Columns(1).HeaderText = "Mezzo"
            grdMezzi.Columns(2).HeaderText = "Ore"
            grdMezzi.Columns(3).HeaderText = "Viaggi"
            grdMezzi.Columns(4).HeaderText = "Ripiena (mc)"

            stile.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Ore, viaggi and ripiena, indexes 2 to 4, are right-aligned.
            For i As Integer = 2 To 4
                grdMezzi.Columns(i).DefaultCellStyle = stile
            Next

            grdMezzi.AutoResizeColumns()
        Catch ex As Exception
            MessageBox.Show("Errore caricamento dati mezzi", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Carica i dati del materiale di consumo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CaricaMateriali()

        Try
            Dim materiali As New DataTable
            Dim righe As DataRow
            Dim stile As New DataGridViewCellStyle

            materiali.Columns.Add("id", Type.GetType("System.Int32"))
            materiali.Columns.Add("materiale", Type.GetType("System.String"))
            materiali.Columns.Add("qta", Type.GetType("System.Double"))
            materiali.Columns.Add("unita", Type.GetType("System.String"))

            For Each mac As utilizzo_materiale In rapportino.utilizzo_materiale
                righe = materiali.NewRow
                With mac
                    righe("id") = .id
                    ' Description and unit both come from the linked materiale1 record, so the
                    ' unit shown belongs to the material, not to the individual usage row.
                    righe("materiale") = .materiale1.descrizione
                    righe("qta") = .quantita
                    righe("unita") = .materiale1.unita

                End With
                materiali.Rows.Add(righe)
            Next

            grdMateriali.DataSource = materiali

            grdMateriali.Columns(0).Visible = False
            grdMateriali.Columns(1).HeaderText = "Materiale"
            grdMateriali.Columns(2).HeaderText = "Quantità"
            grdMateriali.Columns(3).HeaderText = "Unità"


            stile.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Only the quantity column is right-aligned; the unit column is text.
            grdMateriali.Columns(2).DefaultCellStyle = stile
            grdMateriali.AutoResizeColumns()
        Catch ex As Exception
            MessageBox.Show("Errore caricamento dati materiali", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Carica i dati degli esplosivi utilizzati
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CaricaEsplosivi()

        Try
            Dim esplosivi As New DataTable
            Dim righe As DataRow
            Dim stile As New DataGridViewCellStyle

            ' Unlike materials, there is no unit column here: only hidden id, the description from
            ' esplosivo1, and quantity.
            esplosivi.Columns.Add("id", Type.GetType("System.Int32"))
            esplosivi.Columns.Add("esplosivo", Type.GetType("System.String"))
            esplosivi.Columns.Add("qta", Type.GetType("System.Double"))

            For Each esp As utilizzo_esplosivo In rapportino.utilizzo_esplosivo
                righe = esplosivi.NewRow
                With esp

                    righe("id") = .id
                    righe("esplosivo") = .esplosivo1.descrizione
                    righe("qta") = .quantita

                End With
                esplosivi.Rows.Add(righe)
            Next

            grdEsplosivo.DataSource = esplosivi

            grdEsplosivo.Columns(0).Visible = False
            grdEsplosivo.Columns(1).HeaderText = "Esplosivo"
            grdEsplosivo.Columns(2).HeaderText = "Quantità"

            stile.Alignment = DataGridViewContentAlignment.MiddleRight
            grdEsplosivo.Columns(2).DefaultCellStyle = stile

            grdEsplosivo.AutoResizeColumns()
        Catch ex As Exception
            MessageBox.Show("Errore caricamento dati esplosivi", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region
#Region "Cliccato su modifica in qualsiasi sezione"

    ''' <summary>
    ''' Modifica i dati di questo rapportino aprendo la form aperta dall'utente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdModificaPersonale_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificaPersonale.Click
        Try
            ' Opens the default instance of the workers' form inside the main MDI window, passes
            ' it the loaded rapportino, maximizes it and hides this form rather than closing it,
            ' so this form and its loaded state remain in memory.
            frmOreOperai.MdiParent = frmMain
            ' CaricaDati runs before Show, so the target form already has its data when it first
            ' appears.
            frmOreOperai.CaricaDati(rapportino)

            frmOreOperai.Show()
            frmOreOperai.WindowState = FormWindowState.Maximized

            Me.Hide()
        Catch ex As Exception
            MessageBox.Show("Errore modifica dati personale", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Modifica i dati di questo rapportino aprendo la form aperta dall'utente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdModificaPale_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificaPale.Click
        Try
            ' Same open, load, maximize and hide sequence as the workers' button, targeting the
            ' loaders' form.
            frmDatiPale.MdiParent = frmMain
            frmDatiPale.CaricaDati(rapportino)
            frmDatiPale.Show()
            frmDatiPale.WindowState = FormWindowState.Maximized
            Me.Hide()
        Catch ex As Exception
            MessageBox.Show("Errore modifica dati pale", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Modifica i dati di questo rapportino aprendo la form aperta dall'utente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdModificaMacchine_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificaMacchine.Click
        Try
            ' Same sequence as the other edit buttons, targeting the machines form.
            datiMacchine.MdiParent = frmMain
            datiMacchine.CaricaDati(rapportino)
            datiMacchine.Show()
            datiMacchine.WindowState = FormWindowState.Maximized
            Me.Hide()
        Catch ex As Exception
            MessageBox.Show("Errore modifica dati macchine", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Modifica i dati di questo rapportino aprendo la form aperta dall'utente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdModificaMateriali_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificaMateriali.Click
        Try
            ' Same sequence as the other edit buttons, targeting the materials form.
            datiMateriale.MdiParent = frmMain
            datiMateriale.CaricaDati(rapportino)
            datiMateriale.Show()
            datiMateriale.WindowState = FormWindowState.Maximized
            Me.Hide()
        Catch ex As Exception
            MessageBox.Show("Errore modifica dati materiali", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Modifica i dati di questo rapportino aprendo la form aperta dall'utente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdModificaMezzi_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificaMezzi.Click
        Try
            ' The mezzi form opens only when the report's work type has ripiena set to True; a
            ' missing value or False shows a warning instead and this form stays visible.
            If rapportino.lavoro1.ripiena.HasValue AndAlso rapportino.lavoro1.ripiena.Value Then
                DatiRipiena.MdiParent = frmMain
                DatiRipiena.CaricaDati(rapportino)
                DatiRipiena.Show()
                DatiRipiena.WindowState = FormWindowState.Maximized
                Me.Hide()
            Else
                MessageBox.Show("Il tipo di lavoro non è ripiena, impossibile modificare i mezzi da ripiena!", "Azione non consentita", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            MessageBox.Show("Errore modifica dati mezzi", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Modifica i dati di questo rapportino aprendo la form aperta dall'utente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdModificaEsplosivo_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificaEsplosivo.Click
        Try
            ' Same sequence as the other edit buttons, targeting the explosives form.
            datiEsplosivo.MdiParent = frmMain

            datiEsplosivo.CaricaDati(rapportino)
            datiEsplosivo.Show()
            datiEsplosivo.WindowState = FormWindowState.Maximized
            Me.Hide()
        Catch ex As Exception
            MessageBox.Show("Errore modifica dati esplosivo", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
#End Region

#Region "cliccato pulsante annulla"
    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ' Returns to the report list, maximized, and closes this form instead of hiding it, so its
        ' loaded report is discarded.
        RiepilogoRapportini.Show()
        RiepilogoRapportini.WindowState = FormWindowState.Maximized
        Close()
    End Sub
#End Region
#Region "Metodi e pulsanti per l'aggiornamento delle informazioni contenute nella form"
    ''' <summary>
    ''' Aggiorna solo i dati degli operai
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshOperai()
        ' Refetches the whole report through a new data context but rebuilds only the workers'
        ' grid; the other five grids keep what they showed before.
        RicaricaDati()
        CaricaOperai()
    End Sub


    ''' <summary>
    ''' Aggiorna solo i dati delle pale
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshPale()
        ' Same pattern as RefreshOperai, rebuilding only the loaders' grid.
        RicaricaDati()
        CaricaPale()
    End Sub


    ''' <summary>
    ''' Aggiorna i dati solo delle macchine
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshMacchine()
        ' Same pattern as RefreshOperai, rebuilding only the machines grid.
        RicaricaDati()
        CaricaMacchine()
    End Sub

    ''' <summary>
    ''' Aggiorna solo i dati dei mezzi
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshMezzi()
        ' Same pattern as RefreshOperai, rebuilding only the fill trucks grid.
        RicaricaDati()
        CaricaMezzi()
    End Sub

    ''' <summary>
    ''' Aggiorna solo i dati dei materiali
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshMateriali()
        ' Same pattern as RefreshOperai, rebuilding only the materials grid.
        RicaricaDati()
        CaricaMateriali()
    End Sub

    ''' <summary>
    ''' Aggiorna solo i dati degli esplosivi
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshEsplosivo()
        ' Same pattern as RefreshOperai, rebuilding only the explosives grid.
        RicaricaDati()
        CaricaEsplosivi()
    End Sub
#End Region
#Region "Stampa riepilogo"
    ''' <summary>
    ''' Applica le caratteristiche alla riga specificata
    ''' </summary>
    ''' <param name="row">Riga dev'essere applicata la formattazione</param>
    ''' <param name="wsheet">Worksheet di lavoro</param>
    ''' <remarks></remarks>
    Private Sub MergeRow(ByVal row As Integer,
            ByVal wsheet As Excel.Worksheet)

        ' Merga le celle nella linea che comprende le colonne dalla a a la f
        Dim cellaDa As String = "A" & row
        ' Columns A through F of the given row become one cell so titles span the table width; for
        ' row 3 the merged range is A3:F3.
        Dim cellaA As String = "F" & row
        wsheet.Range(cellaDa, cellaA).Merge()

        ' Allineo il testo
        wsheet.Range(cellaDa, cellaA).Style.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
    End Sub


    ''' <summary>
    ''' Evento per la stampa del riepilogo dati
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdStampaRiepilogo_Click(sender As System.Object, e As System.EventArgs) Handles cmdStampaRiepilogo.Click
        'Dichiaro la variabile applicazione Excel
        Dim xlapp As New Excel.Application

        ' The workbook and sheet are assigned inside the Try, while the Excel instance is created
        ' before it so the final Quit can reach it whatever happens.
        Dim wbook As Excel.Workbook
        Dim wsheet As Excel.Worksheet

        Try
            ' ln is the next row to write; every section advances it, and adding 2 before a title
            ' leaves one blank row.
            Dim ln As Integer = 1 'Linea sulla quale scrivere

            Dim filename As String = System.IO.Path.GetTempPath & "rapportino" & Guid.NewGuid.ToString & ".xls"

            ' Adds a new blank workbook; only its first sheet is used.
            wbook = xlapp.Workbooks.Add
            wsheet = wbook.Worksheets(1)

            ' Column A is widened to 25 because it holds names and section titles.
            wsheet.Range("A1").EntireColumn.ColumnWidth = 25

            ' The title line gives the report date, shift name, and surname and name of the
            ' report's operaio.
            wsheet.Cells(ln, 1) = String.Format("Riepilogo dati inseriti: {0} - {1} - {2} {3}", rapportino.data.ToShortDateString, rapportino.turno1.nome, rapportino.operaio.cognome, rapportino.operaio.nome)

            wsheet.Range("A" & ln).Font.Bold = True
            wsheet.Range("A" & ln).Font.Size = 12
            MergeRow(ln, wsheet)

            Dim zona As String = String.Empty
            ' zona codes 0 to 4 map to the names below; any other value leaves zona empty, so the
            ' line reads just "Zona: ".
            Select Case rapportino.cantiere1.zona
                Case 0
                    zona = "Nord"
                Case 1
                    zona = "Sud"
                Case 2
                    zona = "Generale"
                Case 3
                    zona = "Estensione sud"
                Case 4
                    zona = "Estensione nord"
            End Select

            ' Skips one blank row after the title before the zone line.
            ln += 2
            wsheet.Cells(ln, 1) = String.Format("Zona: {0}", zona)
            wsheet.Range("A" & ln).Font.Bold = True
            MergeRow(ln, wsheet)

            ln += 1
            wsheet.Cells(ln, 1) = String.Format("Cantiere: {0}", rapportino.cantiere1.nome)
            wsheet.Range("A" & ln).Font.Bold = True
            MergeRow(ln, wsheet)

            Dim tipo As String = String.Empty
            ' sotto_talco takes precedence when both flags are set; with neither set the type is
            ' Altro.
            If rapportino.sotto_talco Then
                tipo = "Sotto talco"
            Else
                If rapportino.sotto_cemento Then
                    tipo = "Sotto cemento"
                Else
                    tipo = "Altro"
                End If
            End If
            ln += 1
            wsheet.Cells(ln, 1) = String.Format("Tipo cantiere: {0}", tipo)
            wsheet.Range("A" & ln).Font.Bold = True
            MergeRow(ln, wsheet)

            'Scrivo gli operai
            If rapportino.cdc_operai.Count > 0 Then

                ' A section with no entries is skipped entirely, title included, so the sheet
                ' holds only the collections that have data.
                ln += 2
                wsheet.Cells(ln, 1) = "Riepilogo dati operai"
                wsheet.Range("A" & ln).Font.Bold = True
                MergeRow(ln, wsheet)

                ln += 1
                ' Writes a header row, then one row per entry; after the loop ln points one past
                ' the last written row.
                wsheet.Cells(ln, 1) = "Operaio"
                wsheet.Cells(ln, 2) = "Ore"
                wsheet.Cells(ln, 3) = "dB"

                ln += 1
                For Each coo As cdc_operai In rapportino.cdc_operai
                    wsheet.Cells(ln, 1) = String.Format("{0} {1}", coo.operaio.cognome, coo.operaio.nome)
                    wsheet.Cells(ln, 2) = coo.ore
                    wsheet.Cells(ln, 3) = coo.dB
                    ln += 1
                Next
            End If

            ' The loaders section prints raw bucket counts, with no tonnage total as on screen.
            If rapportino.estrazione.Count > 0 Then
                ln += 2

                wsheet.Cells(ln, 1) = "Riepilogo dati pale"
                wsheet.Range("A" & ln).Font.Bold = True
                MergeRow(ln, wsheet)

                ln += 1
                wsheet.Cells(ln, 1) = "Nome pala"
                wsheet.Cells(ln, 2) = "Ore"
                ' The sheet uses a different order than the grid: bianco, doc, grigio, then
                ' sterile and sterile_talcoso, which the grid does not show; the abbreviated
                ' headers follow this same order.
                wsheet.Cells(ln, 3) = "T.B."
                wsheet.Cells(ln, 4) = "T. Doc"
                wsheet.Cells(ln, 5) = "T. G."
                wsheet.Cells(ln, 6) = "ST."
                wsheet.Cells(ln, 7) = "ST. T."
                ln += 1
                For Each est As estrazione In rapportino.estrazione
                    wsheet.Cells(ln, 1) = est.macchine.descrizione
                    wsheet.Cells(ln, 2) = est.ore
                    wsheet.Cells(ln, 3) = est.bianco
                    wsheet.Cells(ln, 4) = est.doc
                    wsheet.Cells(ln, 5) = est.grigio
                    wsheet.Cells(ln, 6) = est.sterile
                    wsheet.Cells(ln, 7) = est.sterile_talcoso
                    ln += 1
                Next
            End If

            'Scrivo i dati delle macchine
            If rapportino.utilizzo_macchine.Count > 0 Then

                ln += 2
                wsheet.Cells(ln, 1) = "Riepilogo dati macchine"
                wsheet.Range("A" & ln).Font.Bold = True
                MergeRow(ln, wsheet)

                ln += 1
                wsheet.Cells(ln, 1) = "Nome macchina"
                wsheet.Cells(ln, 2) = "Ore"
                ln += 1
                For Each umacc As utilizzo_macchine In rapportino.utilizzo_macchine
                    wsheet.Cells(ln, 1) = umacc.macchine.descrizione
                    wsheet.Cells(ln, 2) = umacc.ore
                    ln += 1
                Next
            End If

            ' On the sheet, explosives come before materials, the reverse of the order of the
            ' on-screen sections.
            If rapportino.utilizzo_esplosivo.Count > 0 Then
                ln += 2

                wsheet.Cells(ln, 1) = "Riepilogo dati esplosivo"
                wsheet.Range("A" & ln).Font.Bold = True
                MergeRow(ln, wsheet)

                ln += 1
                wsheet.Cells(ln, 1) = "Nome esplosivo"
                wsheet.Cells(ln, 2) = "Q.tà"
                ln += 1
                For Each uesp As utilizzo_esplosivo In rapportino.utilizzo_esplosivo
                    wsheet.Cells(ln, 1) = uesp.esplosivo1.descrizione
                    wsheet.Cells(ln, 2) = uesp.quantita
                    ln += 1
                Next

            End If

            If rapportino.utilizzo_materiale.Count > 0 Then

                ln += 2

                wsheet.Cells(ln, 1) = "Riepilogo dati materiale"
                wsheet.Range("A" & ln).Font.Bold = True
                MergeRow(ln, wsheet)

                ln += 1
                wsheet.Cells(ln, 1) = "Nome materiale"
                wsheet.Cells(ln, 2) = "Q.tà"
                ln += 1
                For Each mat As utilizzo_materiale In rapportino.utilizzo_materiale
                    wsheet.Cells(ln, 1) = mat.materiale1.descrizione
                    wsheet.Cells(ln, 2) = mat.quantita
                    ln += 1
                Next
            End If

            If rapportino.ripiena.Count > 0 Then
                ln += 2

                wsheet.Cells(ln, 1) = "Riepilogo dati ripiena"
                wsheet.Range("A" & ln).Font.Bold = True
                MergeRow(ln, wsheet)

                ln += 1
                wsheet.Cells(ln, 1) = "Mezzo"
                wsheet.Cells(ln, 2) = "Ore"
                wsheet.Cells(ln, 3) = "Viaggi"
                ' The fourth column prints the truck's mq per trip rather than the product shown
                ' on screen: 12 trips with mq 8 appear as 12 and 8, not 96.
                wsheet.Cells(ln, 4) = "MC/Viaggio"
                ln += 1
                For Each rip As ripiena In rapportino.ripiena
                    wsheet.Cells(ln, 1) = rip.macchine.descrizione
                    wsheet.Cells(ln, 2) = rip.ore
                    wsheet.Cells(ln, 3) = rip.viaggi
                    wsheet.Cells(ln, 4) = rip.macchine.mq
                    ln += 1
                Next
            End If

            ' Sends the sheet to Excel's active printer with default settings.
            wsheet.PrintOut()

            ' Closes the workbook without saving, so nothing is written to disk.
            wbook.Close(False)
            wbook = Nothing
            wsheet = Nothing
        Catch ex As Exception
            MessageBox.Show("Errore stampa riepilogo dati rapportino", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Quit runs in its own Try after the main block, so Excel is asked to exit whether
        ' printing succeeded or failed, and any error while quitting is ignored.
        Try
            xlapp.Quit()
        Catch ex As Exception
            'Problemi durante la chiusura dell'applicazione
        End Try
    End Sub
#End Region
End Class
