<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSceltaMateriale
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lstMateriali = New System.Windows.Forms.CheckedListBox
        Me.cmdConferma = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.chkPreparazione = New System.Windows.Forms.CheckBox
        Me.chkColtivazione = New System.Windows.Forms.CheckBox
        Me.chkRipiena = New System.Windows.Forms.CheckBox
        Me.chkManutenzione = New System.Windows.Forms.CheckBox
        Me.chkOfficina = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lstMateriali, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdConferma, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(519, 540)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lstMateriali
        '
        Me.lstMateriali.CheckOnClick = True
        Me.lstMateriali.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMateriali.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMateriali.FormattingEnabled = True
        Me.lstMateriali.Location = New System.Drawing.Point(3, 148)
        Me.lstMateriali.Name = "lstMateriali"
        Me.lstMateriali.Size = New System.Drawing.Size(513, 318)
        Me.lstMateriali.Sorted = True
        Me.lstMateriali.TabIndex = 6
        '
        'cmdConferma
        '
        Me.cmdConferma.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdConferma.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConferma.Location = New System.Drawing.Point(3, 472)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(513, 65)
        Me.cmdConferma.TabIndex = 4
        Me.cmdConferma.Text = "Conferma e aggiungi i materiali selezionati"
        Me.cmdConferma.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(513, 37)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Selezionare i materiali da aggiungere:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.Controls.Add(Me.chkPreparazione, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkColtivazione, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkRipiena, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkManutenzione, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.chkOfficina, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 40)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(513, 102)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'chkPreparazione
        '
        Me.chkPreparazione.AutoSize = True
        Me.chkPreparazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkPreparazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPreparazione.Location = New System.Drawing.Point(3, 3)
        Me.chkPreparazione.Name = "chkPreparazione"
        Me.chkPreparazione.Size = New System.Drawing.Size(164, 45)
        Me.chkPreparazione.TabIndex = 0
        Me.chkPreparazione.Text = "Scavo rampe / esplorazione"
        Me.chkPreparazione.UseVisualStyleBackColor = True
        '
        'chkColtivazione
        '
        Me.chkColtivazione.AutoSize = True
        Me.chkColtivazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkColtivazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkColtivazione.Location = New System.Drawing.Point(173, 3)
        Me.chkColtivazione.Name = "chkColtivazione"
        Me.chkColtivazione.Size = New System.Drawing.Size(165, 45)
        Me.chkColtivazione.TabIndex = 1
        Me.chkColtivazione.Text = "Coltivazione"
        Me.chkColtivazione.UseVisualStyleBackColor = True
        '
        'chkRipiena
        '
        Me.chkRipiena.AutoSize = True
        Me.chkRipiena.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkRipiena.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRipiena.Location = New System.Drawing.Point(344, 3)
        Me.chkRipiena.Name = "chkRipiena"
        Me.chkRipiena.Size = New System.Drawing.Size(166, 45)
        Me.chkRipiena.TabIndex = 2
        Me.chkRipiena.Text = "Ripiena / battuti"
        Me.chkRipiena.UseVisualStyleBackColor = True
        '
        'chkManutenzione
        '
        Me.chkManutenzione.AutoSize = True
        Me.chkManutenzione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkManutenzione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkManutenzione.Location = New System.Drawing.Point(3, 54)
        Me.chkManutenzione.Name = "chkManutenzione"
        Me.chkManutenzione.Size = New System.Drawing.Size(164, 45)
        Me.chkManutenzione.TabIndex = 3
        Me.chkManutenzione.Text = "Manutenzione"
        Me.chkManutenzione.UseVisualStyleBackColor = True
        '
        'chkOfficina
        '
        Me.chkOfficina.AutoSize = True
        Me.chkOfficina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkOfficina.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOfficina.Location = New System.Drawing.Point(173, 54)
        Me.chkOfficina.Name = "chkOfficina"
        Me.chkOfficina.Size = New System.Drawing.Size(165, 45)
        Me.chkOfficina.TabIndex = 4
        Me.chkOfficina.Text = "Offinina meccanica"
        Me.chkOfficina.UseVisualStyleBackColor = True
        '
        'frmSceltaMateriale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 540)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSceltaMateriale"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSceltaMateriale"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstMateriali As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdConferma As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkPreparazione As System.Windows.Forms.CheckBox
    Friend WithEvents chkColtivazione As System.Windows.Forms.CheckBox
    Friend WithEvents chkRipiena As System.Windows.Forms.CheckBox
    Friend WithEvents chkManutenzione As System.Windows.Forms.CheckBox
    Friend WithEvents chkOfficina As System.Windows.Forms.CheckBox
End Class
