<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuInserimentiPersonale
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdMenuPrincipale = New System.Windows.Forms.Button()
        Me.cmdPresenzeSabati = New System.Windows.Forms.Button()
        Me.cmdIndennita = New System.Windows.Forms.Button()
        Me.cmdAssenzeAnomalie = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblIstruzioni = New System.Windows.Forms.Label()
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
        Me.grdGlobale.Size = New System.Drawing.Size(1131, 808)
        Me.grdGlobale.TabIndex = 2
        '
        'lblDatiUtente
        '
        Me.lblDatiUtente.AutoSize = True
        Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
        Me.lblDatiUtente.Location = New System.Drawing.Point(3, 0)
        Me.lblDatiUtente.Name = "lblDatiUtente"
        Me.lblDatiUtente.Size = New System.Drawing.Size(1125, 40)
        Me.lblDatiUtente.TabIndex = 0
        Me.lblDatiUtente.Text = "CARICAMENTO DATI PER UFFICIO PERSONALE"
        Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdMenuPrincipale, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdPresenzeSabati, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdIndennita, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAssenzeAnomalie, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 245)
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1125, 560)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'cmdMenuPrincipale
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdMenuPrincipale, 2)
        Me.cmdMenuPrincipale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdMenuPrincipale.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMenuPrincipale.ForeColor = System.Drawing.Color.DarkRed
        Me.cmdMenuPrincipale.Location = New System.Drawing.Point(190, 307)
        Me.cmdMenuPrincipale.Name = "cmdMenuPrincipale"
        Me.cmdMenuPrincipale.Size = New System.Drawing.Size(742, 70)
        Me.cmdMenuPrincipale.TabIndex = 8
        Me.cmdMenuPrincipale.Text = "TORNA AL MENU' PRINCIPALE"
        Me.cmdMenuPrincipale.UseVisualStyleBackColor = True
        '
        'cmdPresenzeSabati
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdPresenzeSabati, 2)
        Me.cmdPresenzeSabati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdPresenzeSabati.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPresenzeSabati.Location = New System.Drawing.Point(190, 155)
        Me.cmdPresenzeSabati.Name = "cmdPresenzeSabati"
        Me.cmdPresenzeSabati.Size = New System.Drawing.Size(742, 70)
        Me.cmdPresenzeSabati.TabIndex = 7
        Me.cmdPresenzeSabati.Text = "COMUNICAZIONE PRESENZE SABATI"
        Me.cmdPresenzeSabati.UseVisualStyleBackColor = True
        '
        'cmdIndennita
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdIndennita, 2)
        Me.cmdIndennita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdIndennita.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIndennita.Location = New System.Drawing.Point(190, 79)
        Me.cmdIndennita.Name = "cmdIndennita"
        Me.cmdIndennita.Size = New System.Drawing.Size(742, 70)
        Me.cmdIndennita.TabIndex = 4
        Me.cmdIndennita.Text = "COMUNICAZIONE INDENNITA' ASSEGNATE"
        Me.cmdIndennita.UseVisualStyleBackColor = True
        '
        'cmdAssenzeAnomalie
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdAssenzeAnomalie, 2)
        Me.cmdAssenzeAnomalie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAssenzeAnomalie.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAssenzeAnomalie.Location = New System.Drawing.Point(190, 3)
        Me.cmdAssenzeAnomalie.Name = "cmdAssenzeAnomalie"
        Me.cmdAssenzeAnomalie.Size = New System.Drawing.Size(742, 70)
        Me.cmdAssenzeAnomalie.TabIndex = 0
        Me.cmdAssenzeAnomalie.Text = "COMUNICAZIONE ASSENZE O ANOMALIE PRESENZE"
        Me.cmdAssenzeAnomalie.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblIstruzioni, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 196.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1125, 196)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'lblIstruzioni
        '
        Me.lblIstruzioni.AutoSize = True
        Me.lblIstruzioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIstruzioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIstruzioni.ForeColor = System.Drawing.Color.White
        Me.lblIstruzioni.Location = New System.Drawing.Point(10, 0)
        Me.lblIstruzioni.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.lblIstruzioni.Name = "lblIstruzioni"
        Me.lblIstruzioni.Size = New System.Drawing.Size(1105, 196)
        Me.lblIstruzioni.TabIndex = 2
        Me.lblIstruzioni.Text = "Da questa schermata è possibile accedere al caricamento dei dati per l'ufficio pe" & _
    "rsonale:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- comunicazione assenze o anomalie p" & _
    "resenze" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- comunicazione presenze del sabato" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- cari" & _
    "camento indennità"
        '
        'frmMenuInserimentiPersonale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1131, 808)
        Me.Controls.Add(Me.grdGlobale)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMenuInserimentiPersonale"
        Me.Text = "frmMenuInserimentiPersonale"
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
    Friend WithEvents cmdPresenzeSabati As System.Windows.Forms.Button
    Friend WithEvents cmdIndennita As System.Windows.Forms.Button
    Friend WithEvents cmdAssenzeAnomalie As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblIstruzioni As System.Windows.Forms.Label
    Friend WithEvents cmdMenuPrincipale As System.Windows.Forms.Button
End Class
