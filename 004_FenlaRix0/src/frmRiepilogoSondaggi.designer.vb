<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRiepilogoSondaggi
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
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblDatiUtente = New System.Windows.Forms.Label()
    Me.grdSondaggi = New System.Windows.Forms.DataGridView()
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
    Me.cmdElimina = New System.Windows.Forms.Button()
    Me.cmdIndietro = New System.Windows.Forms.Button()
    Me.TableLayoutPanel1.SuspendLayout()
    CType(Me.grdSondaggi, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TableLayoutPanel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.ColumnCount = 1
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.lblDatiUtente, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.grdSondaggi, 0, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 3)
    Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 4
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(989, 719)
    Me.TableLayoutPanel1.TabIndex = 2
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 2)
    Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.White
    Me.Label1.Location = New System.Drawing.Point(50, 143)
    Me.Label1.Margin = New System.Windows.Forms.Padding(50, 0, 50, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(889, 71)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Nella tabella seguente sono indicati i sondaggi inseriti per la giornata corrente"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblDatiUtente
    '
    Me.lblDatiUtente.AutoSize = True
    Me.TableLayoutPanel1.SetColumnSpan(Me.lblDatiUtente, 2)
    Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
    Me.lblDatiUtente.Location = New System.Drawing.Point(3, 0)
    Me.lblDatiUtente.Name = "lblDatiUtente"
    Me.lblDatiUtente.Size = New System.Drawing.Size(983, 143)
    Me.lblDatiUtente.TabIndex = 2
    Me.lblDatiUtente.Text = "DATI CAPOTURNO (COGNOME NOME) DATA INSERIMENTO TURNO"
    Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'grdSondaggi
    '
    Me.grdSondaggi.AllowUserToAddRows = False
    Me.grdSondaggi.AllowUserToDeleteRows = False
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdSondaggi.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.grdSondaggi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.grdSondaggi.DefaultCellStyle = DataGridViewCellStyle2
    Me.grdSondaggi.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grdSondaggi.Location = New System.Drawing.Point(50, 217)
    Me.grdSondaggi.Margin = New System.Windows.Forms.Padding(50, 3, 50, 3)
    Me.grdSondaggi.Name = "grdSondaggi"
    Me.grdSondaggi.ReadOnly = True
    Me.grdSondaggi.RowTemplate.Height = 30
    Me.grdSondaggi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.grdSondaggi.Size = New System.Drawing.Size(889, 425)
    Me.grdSondaggi.TabIndex = 0
    '
    'TableLayoutPanel2
    '
    Me.TableLayoutPanel2.ColumnCount = 2
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel2.Controls.Add(Me.cmdElimina, 0, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.cmdIndietro, 1, 0)
    Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 648)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    Me.TableLayoutPanel2.RowCount = 1
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel2.Size = New System.Drawing.Size(983, 68)
    Me.TableLayoutPanel2.TabIndex = 4
    '
    'cmdElimina
    '
    Me.cmdElimina.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
    Me.cmdElimina.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdElimina.ForeColor = System.Drawing.Color.Maroon
    Me.cmdElimina.Location = New System.Drawing.Point(97, 3)
    Me.cmdElimina.Name = "cmdElimina"
    Me.cmdElimina.Size = New System.Drawing.Size(297, 62)
    Me.cmdElimina.TabIndex = 6
    Me.cmdElimina.Text = "Elimina riga"
    Me.cmdElimina.UseVisualStyleBackColor = True
    '
    'cmdIndietro
    '
    Me.cmdIndietro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
    Me.cmdIndietro.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdIndietro.Location = New System.Drawing.Point(588, 3)
    Me.cmdIndietro.Name = "cmdIndietro"
    Me.cmdIndietro.Size = New System.Drawing.Size(297, 62)
    Me.cmdIndietro.TabIndex = 5
    Me.cmdIndietro.Text = "Menu Principale"
    Me.cmdIndietro.UseVisualStyleBackColor = True
    '
    'frmRiepilogoSondaggi
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(989, 719)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Name = "frmRiepilogoSondaggi"
    Me.Text = "frmRiepilogoSondaggi"
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    CType(Me.grdSondaggi, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TableLayoutPanel2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents lblDatiUtente As System.Windows.Forms.Label
  Friend WithEvents grdSondaggi As System.Windows.Forms.DataGridView
  Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents cmdElimina As System.Windows.Forms.Button
  Friend WithEvents cmdIndietro As System.Windows.Forms.Button
End Class
