<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DettaglioAttività
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DettaglioAttività))
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
		Me.cmdAggiungi = New System.Windows.Forms.Button()
		Me.txtAttivita = New System.Windows.Forms.TextBox()
		Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lblCantiere = New System.Windows.Forms.Label()
		Me.lblLavoro = New System.Windows.Forms.Label()
		Me.lstViewOperai = New System.Windows.Forms.ListBox()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.TableLayoutPanel3.SuspendLayout()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 3
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 2, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.lstViewOperai, 1, 1)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(678, 231)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(3, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(163, 46)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Cantiere"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(172, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(163, 46)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Operai"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(341, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(334, 46)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Attività svolta"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.ColumnCount = 1
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel2.Controls.Add(Me.cmdAggiungi, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.txtAttivita, 0, 0)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(341, 49)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 2
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(334, 179)
		Me.TableLayoutPanel2.TabIndex = 3
		'
		'cmdAggiungi
		'
		Me.cmdAggiungi.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cmdAggiungi.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAggiungi.Image = CType(resources.GetObject("cmdAggiungi.Image"), System.Drawing.Image)
		Me.cmdAggiungi.Location = New System.Drawing.Point(3, 137)
		Me.cmdAggiungi.Name = "cmdAggiungi"
		Me.cmdAggiungi.Size = New System.Drawing.Size(328, 39)
		Me.cmdAggiungi.TabIndex = 11
		Me.cmdAggiungi.Text = "Aggiungi attività standard..."
		Me.cmdAggiungi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdAggiungi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdAggiungi.UseVisualStyleBackColor = True
		'
		'txtAttivita
		'
		Me.txtAttivita.AcceptsReturn = True
		Me.txtAttivita.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtAttivita.Location = New System.Drawing.Point(3, 3)
		Me.txtAttivita.Multiline = True
		Me.txtAttivita.Name = "txtAttivita"
		Me.txtAttivita.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtAttivita.Size = New System.Drawing.Size(328, 128)
		Me.txtAttivita.TabIndex = 4
		'
		'TableLayoutPanel3
		'
		Me.TableLayoutPanel3.ColumnCount = 1
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 1)
		Me.TableLayoutPanel3.Controls.Add(Me.lblCantiere, 0, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.lblLavoro, 0, 2)
		Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 49)
		Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
		Me.TableLayoutPanel3.RowCount = 3
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
		Me.TableLayoutPanel3.Size = New System.Drawing.Size(163, 179)
		Me.TableLayoutPanel3.TabIndex = 6
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(3, 59)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(157, 59)
		Me.Label4.TabIndex = 1
		Me.Label4.Text = "Lavoro"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblCantiere
		'
		Me.lblCantiere.AutoSize = True
		Me.lblCantiere.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblCantiere.Location = New System.Drawing.Point(3, 0)
		Me.lblCantiere.Name = "lblCantiere"
		Me.lblCantiere.Size = New System.Drawing.Size(157, 59)
		Me.lblCantiere.TabIndex = 2
		Me.lblCantiere.Text = "Nome cantiere"
		Me.lblCantiere.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblLavoro
		'
		Me.lblLavoro.AutoSize = True
		Me.lblLavoro.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblLavoro.Location = New System.Drawing.Point(3, 118)
		Me.lblLavoro.Name = "lblLavoro"
		Me.lblLavoro.Size = New System.Drawing.Size(157, 61)
		Me.lblLavoro.TabIndex = 3
		Me.lblLavoro.Text = "Descrizione lavoro"
		Me.lblLavoro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lstViewOperai
		'
		Me.lstViewOperai.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lstViewOperai.FormattingEnabled = True
		Me.lstViewOperai.Location = New System.Drawing.Point(172, 49)
		Me.lstViewOperai.Name = "lstViewOperai"
		Me.lstViewOperai.Size = New System.Drawing.Size(163, 179)
		Me.lstViewOperai.TabIndex = 7
		'
		'DettaglioAttività
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Name = "DettaglioAttività"
		Me.Size = New System.Drawing.Size(678, 231)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.TableLayoutPanel2.PerformLayout()
		Me.TableLayoutPanel3.ResumeLayout(False)
		Me.TableLayoutPanel3.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents txtAttivita As System.Windows.Forms.TextBox
	Friend WithEvents cmdAggiungi As System.Windows.Forms.Button
	Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblCantiere As System.Windows.Forms.Label
	Friend WithEvents lblLavoro As System.Windows.Forms.Label
	Friend WithEvents lstViewOperai As System.Windows.Forms.ListBox

End Class
