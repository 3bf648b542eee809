<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPresenze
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
        Me.grdGlobale = New System.Windows.Forms.TableLayoutPanel()
        Me.lblIstruzioni = New System.Windows.Forms.Label()
        Me.lblDatiUtente = New System.Windows.Forms.Label()
        Me.TabellaPresenze = New System.Windows.Forms.TabControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdIndietro = New System.Windows.Forms.Button()
        Me.cmdAvanti = New System.Windows.Forms.Button()
        Me.grdGlobale.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdGlobale
        '
        Me.grdGlobale.ColumnCount = 1
        Me.grdGlobale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grdGlobale.Controls.Add(Me.lblIstruzioni, 0, 1)
        Me.grdGlobale.Controls.Add(Me.lblDatiUtente, 0, 0)
        Me.grdGlobale.Controls.Add(Me.TabellaPresenze, 0, 2)
        Me.grdGlobale.Controls.Add(Me.TableLayoutPanel1, 0, 3)
        Me.grdGlobale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGlobale.Location = New System.Drawing.Point(0, 0)
        Me.grdGlobale.Name = "grdGlobale"
        Me.grdGlobale.RowCount = 4
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.5!))
        Me.grdGlobale.Size = New System.Drawing.Size(795, 662)
        Me.grdGlobale.TabIndex = 1
        '
        'lblIstruzioni
        '
        Me.lblIstruzioni.AutoSize = True
        Me.lblIstruzioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIstruzioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIstruzioni.ForeColor = System.Drawing.Color.White
        Me.lblIstruzioni.Location = New System.Drawing.Point(10, 66)
        Me.lblIstruzioni.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.lblIstruzioni.Name = "lblIstruzioni"
        Me.lblIstruzioni.Size = New System.Drawing.Size(775, 82)
        Me.lblIstruzioni.TabIndex = 1
        Me.lblIstruzioni.Text = "Istruzioni..."
        '
        'lblDatiUtente
        '
        Me.lblDatiUtente.AutoSize = True
        Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
        Me.lblDatiUtente.Location = New System.Drawing.Point(3, 0)
        Me.lblDatiUtente.Name = "lblDatiUtente"
        Me.lblDatiUtente.Size = New System.Drawing.Size(789, 66)
        Me.lblDatiUtente.TabIndex = 0
        Me.lblDatiUtente.Text = "DATI CAPOTURNO (COGNOME NOME) DATA INSERIMENTO TURNO"
        Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabellaPresenze
        '
        Me.TabellaPresenze.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabellaPresenze.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabellaPresenze.HotTrack = True
        Me.TabellaPresenze.Location = New System.Drawing.Point(3, 151)
        Me.TabellaPresenze.Name = "TabellaPresenze"
        Me.TabellaPresenze.Size = New System.Drawing.Size(789, 457)
        Me.TabellaPresenze.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdIndietro, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAvanti, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 614)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(789, 45)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'cmdIndietro
        '
        Me.cmdIndietro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdIndietro.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIndietro.Location = New System.Drawing.Point(3, 3)
        Me.cmdIndietro.Name = "cmdIndietro"
        Me.cmdIndietro.Size = New System.Drawing.Size(388, 39)
        Me.cmdIndietro.TabIndex = 0
        Me.cmdIndietro.Text = "RITORNA ALLA SELEZIONE DEGLI OPERAI"
        Me.cmdIndietro.UseVisualStyleBackColor = True
        '
        'cmdAvanti
        '
        Me.cmdAvanti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAvanti.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAvanti.Location = New System.Drawing.Point(397, 3)
        Me.cmdAvanti.Name = "cmdAvanti"
        Me.cmdAvanti.Size = New System.Drawing.Size(389, 39)
        Me.cmdAvanti.TabIndex = 1
        Me.cmdAvanti.Text = "CONFERMA E INSERISCI DATI PRODUZIONE"
        Me.cmdAvanti.UseVisualStyleBackColor = True
        '
        'frmPresenze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(795, 662)
        Me.Controls.Add(Me.grdGlobale)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmPresenze"
        Me.Text = "Inserimento dati presenze"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.grdGlobale.ResumeLayout(False)
        Me.grdGlobale.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdGlobale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblIstruzioni As System.Windows.Forms.Label
    Friend WithEvents lblDatiUtente As System.Windows.Forms.Label
    Friend WithEvents TabellaPresenze As System.Windows.Forms.TabControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdIndietro As System.Windows.Forms.Button
    Friend WithEvents cmdAvanti As System.Windows.Forms.Button
End Class
