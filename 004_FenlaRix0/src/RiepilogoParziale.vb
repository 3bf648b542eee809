''' <summary>
''' Summary form for the report whose id is in mdlVariabili.idRapportino, shown at the end of data
''' entry. On load it fills the header labels from shared module values and one repository lookup,
''' then runs six joined queries in turn, each filtered by the same report id and bound to its own
''' grid. Each Popola method follows one pattern: call ApriConnessione, build a parameterized
''' adapter on that connection, fill a new DataSet, bind it through a BindingSource, size the
''' columns, then call ChiudiConnessione. The two buttons leave the form: back reopens the entry
''' form for the current work type, while forward clears the report id, returns to the production
''' menu and closes the entry forms.
''' </summary>
Public Class RiepilogoParziale

    ''' <summary>
    ''' The three fields are shared by all six Popola methods and reassigned by each one, so after
    ''' loading they hold only the objects of the last query run; each grid keeps its own
    ''' BindingSource reference.
    ''' </summary>
    Private da As SqlClient.SqlDataAdapter
    Private ds As DataSet
    Private bs As BindingSource

    Private Sub RiepilogoParziale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Header line joins five module values with " - ", with the entry date in short date
        ' format.
        Me.lblDatiUtente.Text = mdlVariabili.NominativoCapoturno & " - " & mdlVariabili.nomeTurno & " - " & FormatDateTime(mdlVariabili.DataInserimento, DateFormat.ShortDate) & " - " & mdlVariabili.descrizioneCantiere & " - " & mdlVariabili.descrizioneLavoro
        ' Every Popola method reads mdlVariabili.idRapportino, so it must be set before this form
        ' is shown.
        PopolaDatiLavoro()
        PopolaOreOperai()
        PopolaUtilizzoPale()
        PopolaUtilizzoMacchine()
        PopolaUtilizzoMateriale()
        PopolaUtilizzoEsplosivo()
        PopolaMezziRipiena()
    End Sub

    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        ' Exact, case-sensitive match on the work type: RIPIENA goes back to DatiRipiena, SCAVO to
        ' DatiScavoRampe, and any other value, BATTUTI included, to datiMateriale.
        Select Case mdlVariabili.tipoLavoro
            Case "RIPIENA"
                DatiRipiena.Show()
            Case "SCAVO"
                DatiScavoRampe.Show()
            Case Else
                datiMateriale.Show()
        End Select
        ' The previous form is shown first, so closing this one does not leave a gap with no entry
        ' form on screen.
        Me.Close()
    End Sub

    Private Sub PopolaDatiLavoro()
        Me.lblZona.Text = mdlVariabili.zona
        Me.lblCantiere.Text = mdlVariabili.descrizioneCantiere
        Me.lblTipoLavoro.Text = mdlVariabili.descrizioneLavoro
        ' Cemento is checked first, so if both flags are true the label reads "Sotto cemento".
        If mdlVariabili.sottoCemento = True Then
            Me.lblTipoCantiere.Text = "Sotto cemento"
        ElseIf mdlVariabili.sottoTalco = True Then
            Me.lblTipoCantiere.Text = "Sotto talco"
        Else
            Me.lblTipoCantiere.Text = "Non specificato"
        End If
        ' The total is joined to the unit as is, so its text follows the default conversion of the
        ' value.
        Me.lblTotProduzione.Text = mdlVariabili.totProduzione & " tonnellate"

        Dim repo = New LinqDataAccess.Produzione.Repository.RapportiniRepository
        Dim db = LinqDataAccess.LinqDALGlobals.Instance.GetNewProduzioneDataContext
        Dim rapportino = repo.GetRapportinoById(db, mdlVariabili.idRapportino)
        ' If no report is found, lblMetriRampe keeps whatever text it already had.
        If Not rapportino Is Nothing Then
            ' metri_scavo is nullable; a missing value is shown as " - " instead of a number.
            If rapportino.metri_scavo.HasValue Then
                lblMetriRampe.Text = rapportino.metri_scavo.Value & " metri"
            Else
                lblMetriRampe.Text = " - "
            End If
        End If

    End Sub

    Private Sub PopolaOreOperai()
        Dim DB As New Database
        'Definizione della query
        Dim strSql As String = "select operaio.matricola as Matricola, cognome as Cognome, nome as Nome, ore as Ore, db as 'Db Rumore' "
        strSql = strSql & "from cdc_operai, operaio "
        strSql = strSql & "where cdc_operai.matricola = operaio.matricola "
        strSql = strSql & "and rapportino = @rapportino"

        DB.ApriConnessione()

        ' The report id goes in as a parameter, so it is never spliced into the SQL text.
        da = New SqlClient.SqlDataAdapter(strSql, DB.getConnection)
        da.SelectCommand.Parameters.AddWithValue("@rapportino", mdlVariabili.idRapportino)
        'Creo il dataset
        ds = New DataSet("cdc_operai")
        'Riempio il dataset con i dati prelevati dalla tabella
        da.Fill(ds, "cdc_operai")

        'Sorgente del dato
        bs = New BindingSource(ds, "cdc_operai")
        grdOperai.DataSource = bs
        ' Bound 4 matches the five aliased columns of the query; adding or removing a selected
        ' column needs this bound changed too, or Columns(I) goes out of range.
        For I As Integer = 0 To 4
            grdOperai.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        DB.ChiudiConnessione()
    End Sub
    Private Sub PopolaUtilizzoPale()
        Dim DB As New Database
        'Definizione della query
        Dim strSql As String = "select descrizione as Descrizione, ore as Ore, bianco as 'Benne bianco', doc as 'Benne doc', grigio as 'Benne grigio', sterile as 'Benne sterile', sterile_talcoso as 'Sterile talcoso' "
        strSql = strSql & " from estrazione, macchine "
        strSql = strSql & " where macchine.id = estrazione.pala "
        strSql = strSql & " and estrazione.rapportino = @rapportino"

        DB.ApriConnessione()

        da = New SqlClient.SqlDataAdapter(strSql, DB.getConnection)
        da.SelectCommand.Parameters.AddWithValue("@rapportino", mdlVariabili.idRapportino)
        'Creo il dataset
        ds = New DataSet("dati_pale")
        'Riempio il dataset con i dati prelevati dalla tabella
        da.Fill(ds, "dati_pale")

        'Sorgente del dato
        bs = New BindingSource(ds, "dati_pale")
        grdPale.DataSource = bs
        ' Seven columns are selected, from Descrizione to Sterile talcoso, hence indexes 0 to 6.
        For I As Integer = 0 To 6
            grdPale.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        DB.ChiudiConnessione()
    End Sub
    Private Sub PopolaUtilizzoMacchine()
        Dim DB As New Database
        'Definizione della query
        Dim strSql As String = "select descrizione as 'Descrizione', ore as 'Ore Utilizzo' "
        strSql = strSql & "from utilizzo_macchine, macchine "
        strSql = strSql & "where utilizzo_macchine.macchina = macchine.id "
        strSql = strSql & "and utilizzo_macchine.rapportino = @rapportino"

        DB.ApriConnessione()

        da = New SqlClient.SqlDataAdapter(strSql, DB.getConnection)
        da.SelectCommand.Parameters.AddWithValue("@rapportino", mdlVariabili.idRapportino)
        'Creo il dataset
        ds = New DataSet("dati_macchine")
        'Riempio il dataset con i dati prelevati dalla tabella
        da.Fill(ds, "dati_macchine")

        'Sorgente del dato
        bs = New BindingSource(ds, "dati_macchine")
        grdMacchine.DataSource = bs
        ' The query selects only Descrizione and Ore Utilizzo, so two columns are sized.
        For I As Integer = 0 To 1
            grdMacchine.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        DB.ChiudiConnessione()
    End Sub
    Private Sub PopolaUtilizzoEsplosivo()
        Dim DB As New Database
        'Definizione della query
        Dim strSql As String = "select descrizione as Descrizione, quantita as 'Quantità' "
        strSql = strSql & "from utilizzo_esplosivo, esplosivo "
        strSql = strSql & "where utilizzo_esplosivo.esplosivo = esplosivo.id "
        strSql = strSql & "and utilizzo_esplosivo.rapportino = @rapportino"

        DB.ApriConnessione()

        da = New SqlClient.SqlDataAdapter(strSql, DB.getConnection)
        da.SelectCommand.Parameters.AddWithValue("@rapportino", mdlVariabili.idRapportino)
        'Creo il dataset
        ds = New DataSet("dati_esplosivo")
        'Riempio il dataset con i dati prelevati dalla tabella
        da.Fill(ds, "dati_esplosivo")

        'Sorgente del dato
        bs = New BindingSource(ds, "dati_esplosivo")
        grdEsplosivi.DataSource = bs
        ' Two selected columns, Descrizione and Quantità.
        For I As Integer = 0 To 1
            grdEsplosivi.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        DB.ChiudiConnessione()
    End Sub
    Private Sub PopolaUtilizzoMateriale()
        Dim DB As New Database
        'Definizione della query
        Dim strSql As String = "select descrizione as Descrizione, quantita as 'Quantità' "
        strSql = strSql & "from utilizzo_materiale, materiale "
        strSql = strSql & "where utilizzo_materiale.materiale = materiale.id "
        strSql = strSql & "and utilizzo_materiale.rapportino = @rapportino"

        DB.ApriConnessione()

        da = New SqlClient.SqlDataAdapter(strSql, DB.getConnection)
        da.SelectCommand.Parameters.AddWithValue("@rapportino", mdlVariabili.idRapportino)
        'Creo il dataset
        ds = New DataSet("dati_materiale")
        'Riempio il dataset con i dati prelevati dalla tabella
        da.Fill(ds, "dati_materiale")

        'Sorgente del dato
        bs = New BindingSource(ds, "dati_materiale")
        grdMateriale.DataSource = bs
        ' Same two columns as the explosives grid, Descrizione and Quantità.
        For I As Integer = 0 To 1
            grdMateriale.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        DB.ChiudiConnessione()
    End Sub
    Private Sub PopolaMezziRipiena()
        Dim DB As New Database
        'Definizione della query
        Dim strSql As String = "select descrizione as Descrizione, ore as Ore, viaggi as 'Viaggi/Cicli' "
        strSql = strSql & "from ripiena, macchine "
        strSql = strSql & "where ripiena.mezzo = macchine.id "
        strSql = strSql & "and ripiena.rapportino = @rapportino"

        DB.ApriConnessione()

        da = New SqlClient.SqlDataAdapter(strSql, DB.getConnection)
        da.SelectCommand.Parameters.AddWithValue("@rapportino", mdlVariabili.idRapportino)
        'Creo il dataset
        ds = New DataSet("dati_ripiena")
        'Riempio il dataset con i dati prelevati dalla tabella
        da.Fill(ds, "dati_ripiena")

        'Sorgente del dato
        bs = New BindingSource(ds, "dati_ripiena")
        grdRipiena.DataSource = bs
        ' Three selected columns: Descrizione, Ore and Viaggi/Cicli.
        For I As Integer = 0 To 2
            grdRipiena.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        DB.ChiudiConnessione()
    End Sub

    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        'Ricarico il menù CDC
        mdlVariabili.idRapportino = -1
        ' The menu is shown and maximized before this form closes, so the user is never left
        ' without a visible window.
        frmMenuProduzione.Show()
        frmMenuProduzione.WindowState = FormWindowState.Maximized
        Me.Close()
        'Chiudo tutti i form di inserimento dati
        DatiLavoro.Close()
        datiMacchine.Close()
        frmDatiPale.Close()
        frmOreOperai.Close()
        datiEsplosivo.Close()
        datiMateriale.Close()
        ' DatiRipiena is closed for both RIPIENA and BATTUTI, while the back button only reopens
        ' it for RIPIENA.
        If mdlVariabili.tipoLavoro = "RIPIENA" Or mdlVariabili.tipoLavoro = "BATTUTI" Then DatiRipiena.Close()
        ' DatiScavoRampe is closed only for SCAVO, matching the one case where the back button
        ' opens it.
        If mdlVariabili.tipoLavoro = "SCAVO" Then DatiScavoRampe.Close()
    End Sub

    Private Sub RiepilogoParziale_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Maximizing in Shown rather than Load applies once the form is first displayed.
        WindowState = FormWindowState.Maximized
        ' When the DemoVersion setting is true, the dark green background marks the demo build on
        ' this screen.
        If My.Settings.Item("DemoVersion") Then BackColor = Color.DarkGreen
    End Sub
End Class
