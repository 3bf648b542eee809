<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class utilizzoMacchina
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
        Me.lblAttivita = New System.Windows.Forms.Label()
        Me.cmdEliminaControllo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbMacchina = New System.Windows.Forms.ComboBox()
        Me.cmbOre = New System.Windows.Forms.ComboBox()
        Me.cmbAttivita = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblAttivita, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEliminaControllo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbMacchina, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbOre, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbAttivita, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(456, 256)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblAttivita
        '
        Me.lblAttivita.AutoSize = True
        Me.lblAttivita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAttivita.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttivita.Location = New System.Drawing.Point(3, 191)
        Me.lblAttivita.Name = "lblAttivita"
        Me.lblAttivita.Size = New System.Drawing.Size(108, 65)
        Me.lblAttivita.TabIndex = 9
        Me.lblAttivita.Text = "Attività"
        Me.lblAttivita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAttivita.Visible = False
        '
        'cmdEliminaControllo
        '
        Me.cmdEliminaControllo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdEliminaControllo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEliminaControllo.ForeColor = System.Drawing.Color.DarkRed
        Me.cmdEliminaControllo.Image = Global.PMControls.My.Resources.Resources.Knob_Cancel
        Me.cmdEliminaControllo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEliminaControllo.Location = New System.Drawing.Point(117, 3)
        Me.cmdEliminaControllo.Name = "cmdEliminaControllo"
        Me.cmdEliminaControllo.Size = New System.Drawing.Size(336, 70)
        Me.cmdEliminaControllo.TabIndex = 6
        Me.cmdEliminaControllo.Text = "ELIMINA"
        Me.cmdEliminaControllo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEliminaControllo.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdEliminaControllo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 64)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Ore utilizzo"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMacchina
        '
        Me.cmbMacchina.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbMacchina, 2)
        Me.cmbMacchina.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMacchina.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMacchina.FormattingEnabled = True
        Me.cmbMacchina.Location = New System.Drawing.Point(3, 89)
        Me.cmbMacchina.Name = "cmbMacchina"
        Me.cmbMacchina.Size = New System.Drawing.Size(450, 24)
        Me.cmbMacchina.TabIndex = 7
        '
        'cmbOre
        '
        Me.cmbOre.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOre.FormattingEnabled = True
        Me.cmbOre.Location = New System.Drawing.Point(144, 147)
        Me.cmbOre.Margin = New System.Windows.Forms.Padding(30, 3, 30, 3)
        Me.cmbOre.Name = "cmbOre"
        Me.cmbOre.Size = New System.Drawing.Size(282, 24)
        Me.cmbOre.TabIndex = 8
        '
        'cmbAttivita
        '
        Me.cmbAttivita.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAttivita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAttivita.FormattingEnabled = True
        Me.cmbAttivita.Location = New System.Drawing.Point(117, 213)
        Me.cmbAttivita.Name = "cmbAttivita"
        Me.cmbAttivita.Size = New System.Drawing.Size(336, 21)
        Me.cmbAttivita.TabIndex = 10
        Me.cmbAttivita.Visible = False
        '
        'utilizzoMacchina
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "utilizzoMacchina"
        Me.Size = New System.Drawing.Size(456, 256)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdEliminaControllo As System.Windows.Forms.Button
    Friend WithEvents cmbOre As System.Windows.Forms.ComboBox
    Friend WithEvents lblAttivita As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMacchina As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAttivita As System.Windows.Forms.ComboBox

End Class
