<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class lavoroOperaiOfficina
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMatricola = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdEliminaControllo = New System.Windows.Forms.Button()
        Me.lblNominativo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbRumore = New System.Windows.Forms.ComboBox()
        Me.nudOre = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudOre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblMatricola, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEliminaControllo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNominativo, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbRumore, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.nudOre, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(315, 240)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblMatricola
        '
        Me.lblMatricola.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblMatricola, 2)
        Me.lblMatricola.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMatricola.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMatricola.Location = New System.Drawing.Point(3, 48)
        Me.lblMatricola.Name = "lblMatricola"
        Me.lblMatricola.Size = New System.Drawing.Size(309, 48)
        Me.lblMatricola.TabIndex = 2
        Me.lblMatricola.Text = "8888"
        Me.lblMatricola.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'cmdEliminaControllo
        '
        Me.cmdEliminaControllo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdEliminaControllo.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEliminaControllo.ForeColor = System.Drawing.Color.DarkRed
        Me.cmdEliminaControllo.Image = My.Resources.Resources.Knob_Cancel
        Me.cmdEliminaControllo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEliminaControllo.Location = New System.Drawing.Point(129, 3)
        Me.cmdEliminaControllo.Name = "cmdEliminaControllo"
        Me.cmdEliminaControllo.Size = New System.Drawing.Size(183, 42)
        Me.cmdEliminaControllo.TabIndex = 1
        Me.cmdEliminaControllo.Text = "ELIMINA"
        Me.cmdEliminaControllo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEliminaControllo.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdEliminaControllo.UseVisualStyleBackColor = True
        '
        'lblNominativo
        '
        Me.lblNominativo.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblNominativo, 2)
        Me.lblNominativo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNominativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNominativo.Location = New System.Drawing.Point(3, 96)
        Me.lblNominativo.Name = "lblNominativo"
        Me.lblNominativo.Size = New System.Drawing.Size(309, 48)
        Me.lblNominativo.TabIndex = 3
        Me.lblNominativo.Text = "Cognome Nome"
        Me.lblNominativo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 48)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Ore"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 48)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Rumore (dB)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbRumore
        '
        Me.cmbRumore.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbRumore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRumore.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRumore.FormattingEnabled = True
        Me.cmbRumore.Items.AddRange(New Object() {"60", "81.6", "84", "84.8", "85", "86", "89.1", "89.5", "91", "91.3", "91.5", "91.6", "96.1", "98.1"})
        Me.cmbRumore.Location = New System.Drawing.Point(176, 202)
        Me.cmbRumore.Margin = New System.Windows.Forms.Padding(50, 3, 20, 3)
        Me.cmbRumore.Name = "cmbRumore"
        Me.cmbRumore.Size = New System.Drawing.Size(119, 28)
        Me.cmbRumore.TabIndex = 7
        '
        'nudOre
        '
        Me.nudOre.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudOre.DecimalPlaces = 1
        Me.nudOre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOre.Location = New System.Drawing.Point(176, 155)
        Me.nudOre.Margin = New System.Windows.Forms.Padding(50, 3, 20, 3)
        Me.nudOre.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.nudOre.Name = "nudOre"
        Me.nudOre.Size = New System.Drawing.Size(119, 26)
        Me.nudOre.TabIndex = 8
        '
        'lavoroOperaiOfficina
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "lavoroOperaiOfficina"
        Me.Size = New System.Drawing.Size(315, 240)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.nudOre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMatricola As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdEliminaControllo As System.Windows.Forms.Button
    Friend WithEvents lblNominativo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbRumore As System.Windows.Forms.ComboBox
    Friend WithEvents nudOre As System.Windows.Forms.NumericUpDown

End Class
