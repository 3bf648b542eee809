<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlossarioAttivita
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
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.ckLstAttivitaPredefinite = New System.Windows.Forms.CheckedListBox()
		Me.cmdAggiungi = New System.Windows.Forms.Button()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.ckLstAttivitaPredefinite, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.cmdAggiungi, 0, 1)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(599, 454)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'ckLstAttivitaPredefinite
		'
		Me.ckLstAttivitaPredefinite.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ckLstAttivitaPredefinite.FormattingEnabled = True
		Me.ckLstAttivitaPredefinite.Location = New System.Drawing.Point(3, 3)
		Me.ckLstAttivitaPredefinite.Name = "ckLstAttivitaPredefinite"
		Me.ckLstAttivitaPredefinite.Size = New System.Drawing.Size(593, 402)
		Me.ckLstAttivitaPredefinite.TabIndex = 1
		'
		'cmdAggiungi
		'
		Me.cmdAggiungi.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cmdAggiungi.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAggiungi.Location = New System.Drawing.Point(3, 411)
		Me.cmdAggiungi.Name = "cmdAggiungi"
		Me.cmdAggiungi.Size = New System.Drawing.Size(593, 40)
		Me.cmdAggiungi.TabIndex = 2
		Me.cmdAggiungi.Text = "Aggiungi attività selezionate"
		Me.cmdAggiungi.UseVisualStyleBackColor = True
		'
		'frmGlossarioAttivita
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(599, 454)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.MinimizeBox = False
		Me.Name = "frmGlossarioAttivita"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Aggiungi attività predefinite"
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents ckLstAttivitaPredefinite As System.Windows.Forms.CheckedListBox
	Friend WithEvents cmdAggiungi As System.Windows.Forms.Button
End Class
