<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuProduzione
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenuProduzione))
        Me.grdGlobale = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDatiUtente = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdModifica = New System.Windows.Forms.Button()
        Me.cmdAttivita = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.cmdPersonale = New System.Windows.Forms.Button()
        Me.cmdScavo = New System.Windows.Forms.Button()
        Me.cmdRipiena = New System.Windows.Forms.Button()
        Me.cmdProduzione = New System.Windows.Forms.Button()
        Me.cmdBattuti = New System.Windows.Forms.Button()
        Me.cmdEsplorazione = New System.Windows.Forms.Button()
        Me.cmdManutenzione = New System.Windows.Forms.Button()
        Me.cmdComunicazioniPersonale = New System.Windows.Forms.Button()
        Me.cmdRiepilogoOperai = New System.Windows.Forms.Button()
        Me.cmdSondaggi = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblIstruzioni = New System.Windows.Forms.Label()
        Me.lblOreIncomplete = New System.Windows.Forms.Label()
        Me.grdGlobale.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdGlobale
        '
        Me.grdGlobale.ColumnCount = 1
        Me.grdGlobale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grdGlobale.Controls.Add(Me.lblDatiUtente, 0, 0)
        Me.grdGlobale.Controls.Add(Me.TableLayoutPanel1, 0, 2)
        Me.grdGlobale.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.grdGlobale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGlobale.Location = New System.Drawing.Point(0, 0)
        Me.grdGlobale.Name = "grdGlobale"
        Me.grdGlobale.RowCount = 3
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.grdGlobale.Size = New System.Drawing.Size(1024, 768)
        Me.grdGlobale.TabIndex = 1
        '
        'lblDatiUtente
        '
        Me.lblDatiUtente.AutoSize = True
        Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
        Me.lblDatiUtente.Location = New System.Drawing.Point(3, 0)
        Me.lblDatiUtente.Name = "lblDatiUtente"
        Me.lblDatiUtente.Size = New System.Drawing.Size(1018, 38)
        Me.lblDatiUtente.TabIndex = 0
        Me.lblDatiUtente.Text = "DATI CAPOTURNO (COGNOME NOME) DATA INSERIMENTO TURNO"
        Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdModifica, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAttivita, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Button13, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdPersonale, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdScavo, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdRipiena, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdProduzione, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdBattuti, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEsplorazione, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdManutenzione, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdComunicazioniPersonale, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdRiepilogoOperai, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSondaggi, 2, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 233)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.63636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.63636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.63636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.63636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.63636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.63636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.63636!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.545455!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1018, 532)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'cmdModifica
        '
        Me.cmdModifica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdModifica.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModifica.Location = New System.Drawing.Point(172, 363)
        Me.cmdModifica.Name = "cmdModifica"
        Me.cmdModifica.Size = New System.Drawing.Size(333, 66)
        Me.cmdModifica.TabIndex = 29
        Me.cmdModifica.Text = "MODIFICA DATI"
        Me.cmdModifica.UseVisualStyleBackColor = True
        '
        'cmdAttivita
        '
        Me.cmdAttivita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAttivita.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAttivita.Location = New System.Drawing.Point(172, 291)
        Me.cmdAttivita.Name = "cmdAttivita"
        Me.cmdAttivita.Size = New System.Drawing.Size(333, 66)
        Me.cmdAttivita.TabIndex = 27
        Me.cmdAttivita.Text = "INSERISCI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DETTAGLIO ATTIVITA'"
        Me.cmdAttivita.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Button13, 2)
        Me.Button13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.DarkRed
        Me.Button13.Location = New System.Drawing.Point(172, 435)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(672, 66)
        Me.Button13.TabIndex = 20
        Me.Button13.Text = "STAMPA RAPPORTINO"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'cmdPersonale
        '
        Me.cmdPersonale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdPersonale.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPersonale.Location = New System.Drawing.Point(172, 219)
        Me.cmdPersonale.Name = "cmdPersonale"
        Me.cmdPersonale.Size = New System.Drawing.Size(333, 66)
        Me.cmdPersonale.TabIndex = 10
        Me.cmdPersonale.Text = "MODIFICA DATI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PRESENZE PERSONALE"
        Me.cmdPersonale.UseVisualStyleBackColor = True
        '
        'cmdScavo
        '
        Me.cmdScavo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdScavo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScavo.Location = New System.Drawing.Point(172, 147)
        Me.cmdScavo.Name = "cmdScavo"
        Me.cmdScavo.Size = New System.Drawing.Size(333, 66)
        Me.cmdScavo.TabIndex = 7
        Me.cmdScavo.Text = "INSERISCI DATI SCAVO RAMPE"
        Me.cmdScavo.UseVisualStyleBackColor = True
        '
        'cmdRipiena
        '
        Me.cmdRipiena.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdRipiena.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRipiena.Location = New System.Drawing.Point(172, 75)
        Me.cmdRipiena.Name = "cmdRipiena"
        Me.cmdRipiena.Size = New System.Drawing.Size(333, 66)
        Me.cmdRipiena.TabIndex = 4
        Me.cmdRipiena.Text = "INSERISCI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DATI RIPIENA"
        Me.cmdRipiena.UseVisualStyleBackColor = True
        '
        'cmdProduzione
        '
        Me.cmdProduzione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdProduzione.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProduzione.Location = New System.Drawing.Point(172, 3)
        Me.cmdProduzione.Name = "cmdProduzione"
        Me.cmdProduzione.Size = New System.Drawing.Size(333, 66)
        Me.cmdProduzione.TabIndex = 0
        Me.cmdProduzione.Text = "INSERISCI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DATI PRODUZIONE"
        Me.cmdProduzione.UseVisualStyleBackColor = True
        '
        'cmdBattuti
        '
        Me.cmdBattuti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdBattuti.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBattuti.Location = New System.Drawing.Point(511, 75)
        Me.cmdBattuti.Name = "cmdBattuti"
        Me.cmdBattuti.Size = New System.Drawing.Size(333, 66)
        Me.cmdBattuti.TabIndex = 21
        Me.cmdBattuti.Text = "INSERISCI DATI BATTUTI"
        Me.cmdBattuti.UseVisualStyleBackColor = True
        '
        'cmdEsplorazione
        '
        Me.cmdEsplorazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdEsplorazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEsplorazione.Location = New System.Drawing.Point(511, 147)
        Me.cmdEsplorazione.Name = "cmdEsplorazione"
        Me.cmdEsplorazione.Size = New System.Drawing.Size(333, 66)
        Me.cmdEsplorazione.TabIndex = 22
        Me.cmdEsplorazione.Text = "INSERISCI DATI SCAVO ESTENSIONE SUD"
        Me.cmdEsplorazione.UseVisualStyleBackColor = True
        Me.cmdEsplorazione.Visible = False
        '
        'cmdManutenzione
        '
        Me.cmdManutenzione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdManutenzione.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdManutenzione.Location = New System.Drawing.Point(511, 3)
        Me.cmdManutenzione.Name = "cmdManutenzione"
        Me.cmdManutenzione.Size = New System.Drawing.Size(333, 66)
        Me.cmdManutenzione.TabIndex = 23
        Me.cmdManutenzione.Text = "INSERISCI DATI MANUTENZIONE"
        Me.cmdManutenzione.UseVisualStyleBackColor = True
        '
        'cmdComunicazioniPersonale
        '
        Me.cmdComunicazioniPersonale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdComunicazioniPersonale.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdComunicazioniPersonale.ForeColor = System.Drawing.Color.Blue
        Me.cmdComunicazioniPersonale.Location = New System.Drawing.Point(511, 219)
        Me.cmdComunicazioniPersonale.Name = "cmdComunicazioniPersonale"
        Me.cmdComunicazioniPersonale.Size = New System.Drawing.Size(333, 66)
        Me.cmdComunicazioniPersonale.TabIndex = 24
        Me.cmdComunicazioniPersonale.Text = "COMUNICAZIONI UFFICIO PERSONALE"
        Me.cmdComunicazioniPersonale.UseVisualStyleBackColor = True
        '
        'cmdRiepilogoOperai
        '
        Me.cmdRiepilogoOperai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdRiepilogoOperai.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRiepilogoOperai.Location = New System.Drawing.Point(511, 363)
        Me.cmdRiepilogoOperai.Name = "cmdRiepilogoOperai"
        Me.cmdRiepilogoOperai.Size = New System.Drawing.Size(333, 66)
        Me.cmdRiepilogoOperai.TabIndex = 25
        Me.cmdRiepilogoOperai.Text = "RIEPILOGO ORE"
        Me.cmdRiepilogoOperai.UseVisualStyleBackColor = True
        '
        'cmdSondaggi
        '
        Me.cmdSondaggi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdSondaggi.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSondaggi.Location = New System.Drawing.Point(511, 291)
        Me.cmdSondaggi.Name = "cmdSondaggi"
        Me.cmdSondaggi.Size = New System.Drawing.Size(333, 66)
        Me.cmdSondaggi.TabIndex = 26
        Me.cmdSondaggi.Text = "SONDAGGI"
        Me.cmdSondaggi.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblIstruzioni, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblOreIncomplete, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 41)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1018, 186)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'lblIstruzioni
        '
        Me.lblIstruzioni.AutoSize = True
        Me.lblIstruzioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIstruzioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIstruzioni.ForeColor = System.Drawing.Color.White
        Me.lblIstruzioni.Location = New System.Drawing.Point(10, 0)
        Me.lblIstruzioni.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.lblIstruzioni.Name = "lblIstruzioni"
        Me.lblIstruzioni.Size = New System.Drawing.Size(998, 93)
        Me.lblIstruzioni.TabIndex = 2
        Me.lblIstruzioni.Text = resources.GetString("lblIstruzioni.Text")
        '
        'lblOreIncomplete
        '
        Me.lblOreIncomplete.AutoSize = True
        Me.lblOreIncomplete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOreIncomplete.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOreIncomplete.ForeColor = System.Drawing.Color.Red
        Me.lblOreIncomplete.Location = New System.Drawing.Point(3, 93)
        Me.lblOreIncomplete.Name = "lblOreIncomplete"
        Me.lblOreIncomplete.Size = New System.Drawing.Size(1012, 93)
        Me.lblOreIncomplete.TabIndex = 3
        Me.lblOreIncomplete.Text = "OPERAI CONTRASSEGNATI COME PRESENTI PRODUZIONE CON MENO DI 8 ORE DI LAVORO CARICA" & _
            "TE"
        Me.lblOreIncomplete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMenuProduzione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.grdGlobale)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMenuProduzione"
        Me.Text = "Menù produzione"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.grdGlobale.ResumeLayout(False)
        Me.grdGlobale.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdGlobale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDatiUtente As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents cmdPersonale As System.Windows.Forms.Button
    Friend WithEvents cmdScavo As System.Windows.Forms.Button
    Friend WithEvents cmdRipiena As System.Windows.Forms.Button
    Friend WithEvents cmdProduzione As System.Windows.Forms.Button
    Friend WithEvents cmdBattuti As System.Windows.Forms.Button
    Friend WithEvents cmdEsplorazione As System.Windows.Forms.Button
    Friend WithEvents cmdManutenzione As System.Windows.Forms.Button
    Friend WithEvents cmdComunicazioniPersonale As System.Windows.Forms.Button
    Friend WithEvents cmdRiepilogoOperai As System.Windows.Forms.Button
    Friend WithEvents cmdSondaggi As System.Windows.Forms.Button
    Friend WithEvents cmdAttivita As System.Windows.Forms.Button
    Friend WithEvents cmdModifica As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblIstruzioni As System.Windows.Forms.Label
    Friend WithEvents lblOreIncomplete As System.Windows.Forms.Label
End Class
