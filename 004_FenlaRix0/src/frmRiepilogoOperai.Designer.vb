<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRiepilogoOperai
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdIndietro = New System.Windows.Forms.Button()
        Me.grdOperaiRimanenti = New System.Windows.Forms.DataGridView()
        Me.grdGlobale.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.grdOperaiRimanenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdGlobale
        '
        Me.grdGlobale.ColumnCount = 1
        Me.grdGlobale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grdGlobale.Controls.Add(Me.lblIstruzioni, 0, 1)
        Me.grdGlobale.Controls.Add(Me.lblDatiUtente, 0, 0)
        Me.grdGlobale.Controls.Add(Me.TableLayoutPanel2, 0, 3)
        Me.grdGlobale.Controls.Add(Me.grdOperaiRimanenti, 0, 2)
        Me.grdGlobale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGlobale.Location = New System.Drawing.Point(0, 0)
        Me.grdGlobale.Name = "grdGlobale"
        Me.grdGlobale.RowCount = 4
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.grdGlobale.Size = New System.Drawing.Size(858, 633)
        Me.grdGlobale.TabIndex = 3
        '
        'lblIstruzioni
        '
        Me.lblIstruzioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIstruzioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIstruzioni.ForeColor = System.Drawing.Color.White
        Me.lblIstruzioni.Location = New System.Drawing.Point(10, 63)
        Me.lblIstruzioni.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.lblIstruzioni.Name = "lblIstruzioni"
        Me.lblIstruzioni.Size = New System.Drawing.Size(838, 63)
        Me.lblIstruzioni.TabIndex = 1
        Me.lblIstruzioni.Text = "Gli operai riportati nell'elenco seguente sono stati inseriti sui vari cantieri per" & _
    " un numero complessivo di ore lavorate inferiore ad 8:"
        Me.lblIstruzioni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDatiUtente
        '
        Me.lblDatiUtente.AutoSize = True
        Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
        Me.lblDatiUtente.Location = New System.Drawing.Point(3, 0)
        Me.lblDatiUtente.Name = "lblDatiUtente"
        Me.lblDatiUtente.Size = New System.Drawing.Size(852, 63)
        Me.lblDatiUtente.TabIndex = 0
        Me.lblDatiUtente.Text = "DATI CAPOTURNO (COGNOME NOME) DATA INSERIMENTO TURNO"
        Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdIndietro, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 572)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(852, 58)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'cmdIndietro
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.cmdIndietro, 2)
        Me.cmdIndietro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdIndietro.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIndietro.Location = New System.Drawing.Point(3, 3)
        Me.cmdIndietro.Name = "cmdIndietro"
        Me.cmdIndietro.Size = New System.Drawing.Size(846, 52)
        Me.cmdIndietro.TabIndex = 0
        Me.cmdIndietro.Text = "TORNA AL MENU' PRINCIPALE"
        Me.cmdIndietro.UseVisualStyleBackColor = True
        '
        'grdOperaiRimanenti
        '
        Me.grdOperaiRimanenti.AllowUserToAddRows = False
        Me.grdOperaiRimanenti.AllowUserToDeleteRows = False
        Me.grdOperaiRimanenti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdOperaiRimanenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdOperaiRimanenti.Location = New System.Drawing.Point(3, 129)
        Me.grdOperaiRimanenti.Name = "grdOperaiRimanenti"
        Me.grdOperaiRimanenti.ReadOnly = True
        Me.grdOperaiRimanenti.Size = New System.Drawing.Size(852, 437)
        Me.grdOperaiRimanenti.TabIndex = 6
        '
        'frmRiepilogoOperai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(858, 633)
        Me.Controls.Add(Me.grdGlobale)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRiepilogoOperai"
        Me.Text = "frmRiepilogoOperai"
        Me.grdGlobale.ResumeLayout(False)
        Me.grdGlobale.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.grdOperaiRimanenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdGlobale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblIstruzioni As System.Windows.Forms.Label
    Friend WithEvents lblDatiUtente As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdIndietro As System.Windows.Forms.Button
    Friend WithEvents grdOperaiRimanenti As System.Windows.Forms.DataGridView
End Class
