<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiScavoRampe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdGlobale = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDatiUtente = New System.Windows.Forms.Label()
        Me.grd2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAvanti = New System.Windows.Forms.Button()
        Me.cmdIndietro = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudMetri = New System.Windows.Forms.NumericUpDown()
        Me.grdGlobale.SuspendLayout()
        Me.grd2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.nudMetri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdGlobale
        '
        Me.grdGlobale.ColumnCount = 1
        Me.grdGlobale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grdGlobale.Controls.Add(Me.lblDatiUtente, 0, 0)
        Me.grdGlobale.Controls.Add(Me.grd2, 0, 2)
        Me.grdGlobale.Controls.Add(Me.TableLayoutPanel1, 0, 3)
        Me.grdGlobale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGlobale.Location = New System.Drawing.Point(0, 0)
        Me.grdGlobale.Name = "grdGlobale"
        Me.grdGlobale.RowCount = 4
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 0.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 82.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.grdGlobale.Size = New System.Drawing.Size(1008, 732)
        Me.grdGlobale.TabIndex = 7
        '
        'lblDatiUtente
        '
        Me.lblDatiUtente.AutoSize = True
        Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
        Me.lblDatiUtente.Location = New System.Drawing.Point(3, 0)
        Me.lblDatiUtente.Name = "lblDatiUtente"
        Me.lblDatiUtente.Size = New System.Drawing.Size(1002, 73)
        Me.lblDatiUtente.TabIndex = 0
        Me.lblDatiUtente.Text = "DATI CAPOTURNO (COGNOME NOME) DATA INSERIMENTO TURNO"
        Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grd2
        '
        Me.grd2.ColumnCount = 3
        Me.grd2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grd2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.grd2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.grd2.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.grd2.Controls.Add(Me.Label1, 0, 0)
        Me.grd2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd2.Location = New System.Drawing.Point(3, 76)
        Me.grd2.Name = "grd2"
        Me.grd2.RowCount = 2
        Me.grd2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.grd2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90.0!))
        Me.grd2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.grd2.Size = New System.Drawing.Size(1002, 594)
        Me.grd2.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.grd2.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Arial Black", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(996, 59)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Dati aggiuntivi scavo rampe"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAvanti, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdIndietro, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 676)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1002, 53)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'cmdAvanti
        '
        Me.cmdAvanti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAvanti.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAvanti.Location = New System.Drawing.Point(504, 3)
        Me.cmdAvanti.Name = "cmdAvanti"
        Me.cmdAvanti.Size = New System.Drawing.Size(495, 47)
        Me.cmdAvanti.TabIndex = 4
        Me.cmdAvanti.Text = "CONFERMA E PROCEDI"
        Me.cmdAvanti.UseVisualStyleBackColor = True
        '
        'cmdIndietro
        '
        Me.cmdIndietro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdIndietro.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIndietro.Location = New System.Drawing.Point(3, 3)
        Me.cmdIndietro.Name = "cmdIndietro"
        Me.cmdIndietro.Size = New System.Drawing.Size(495, 47)
        Me.cmdIndietro.TabIndex = 0
        Me.cmdIndietro.Text = "SCHERMATA PRECEDENTE"
        Me.cmdIndietro.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.nudMetri, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(206, 62)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(440, 149)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(214, 52)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Metri scavo rampe"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudMetri
        '
        Me.nudMetri.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudMetri.DecimalPlaces = 2
        Me.nudMetri.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMetri.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMetri.Location = New System.Drawing.Point(270, 63)
        Me.nudMetri.Margin = New System.Windows.Forms.Padding(50, 3, 50, 3)
        Me.nudMetri.Name = "nudMetri"
        Me.nudMetri.Size = New System.Drawing.Size(120, 29)
        Me.nudMetri.TabIndex = 3
        '
        'DatiScavoRampe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1008, 732)
        Me.Controls.Add(Me.grdGlobale)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "DatiScavoRampe"
        Me.Text = "Inserimento dati aggiuntivi scavo rampe"
        Me.grdGlobale.ResumeLayout(False)
        Me.grdGlobale.PerformLayout()
        Me.grd2.ResumeLayout(False)
        Me.grd2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.nudMetri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdGlobale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDatiUtente As System.Windows.Forms.Label
    Friend WithEvents grd2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAvanti As System.Windows.Forms.Button
    Friend WithEvents cmdIndietro As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudMetri As System.Windows.Forms.NumericUpDown
End Class
