<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatoPresenza
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatoPresenza))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNominativo = New System.Windows.Forms.Label()
        Me.cmbStato = New System.Windows.Forms.ComboBox()
        Me.lblMatricola = New System.Windows.Forms.Label()
        Me.cmdElimina = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblNominativo, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbStato, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMatricola, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdElimina, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(357, 190)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblNominativo
        '
        Me.lblNominativo.AutoSize = True
        Me.lblNominativo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNominativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNominativo.Location = New System.Drawing.Point(3, 114)
        Me.lblNominativo.Name = "lblNominativo"
        Me.lblNominativo.Size = New System.Drawing.Size(351, 38)
        Me.lblNominativo.TabIndex = 13
        Me.lblNominativo.Text = "Cognome"
        Me.lblNominativo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbStato
        '
        Me.cmbStato.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbStato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStato.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStato.FormattingEnabled = True
        Me.cmbStato.Location = New System.Drawing.Point(3, 157)
        Me.cmbStato.Name = "cmbStato"
        Me.cmbStato.Size = New System.Drawing.Size(351, 28)
        Me.cmbStato.TabIndex = 12
        '
        'lblMatricola
        '
        Me.lblMatricola.AutoSize = True
        Me.lblMatricola.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMatricola.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMatricola.Location = New System.Drawing.Point(3, 76)
        Me.lblMatricola.Name = "lblMatricola"
        Me.lblMatricola.Size = New System.Drawing.Size(351, 38)
        Me.lblMatricola.TabIndex = 10
        Me.lblMatricola.Text = "8888"
        Me.lblMatricola.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdElimina
        '
        Me.cmdElimina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdElimina.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdElimina.Image = CType(resources.GetObject("cmdElimina.Image"), System.Drawing.Image)
        Me.cmdElimina.Location = New System.Drawing.Point(3, 3)
        Me.cmdElimina.Name = "cmdElimina"
        Me.cmdElimina.Size = New System.Drawing.Size(351, 70)
        Me.cmdElimina.TabIndex = 14
        Me.cmdElimina.Text = "Elimina dati presenza"
        Me.cmdElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdElimina.UseVisualStyleBackColor = True
        '
        'StatoPresenza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "StatoPresenza"
        Me.Size = New System.Drawing.Size(357, 190)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNominativo As System.Windows.Forms.Label
    Friend WithEvents cmbStato As System.Windows.Forms.ComboBox
    Friend WithEvents lblMatricola As System.Windows.Forms.Label
    Friend WithEvents cmdElimina As System.Windows.Forms.Button
End Class
