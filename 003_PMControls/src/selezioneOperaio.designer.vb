<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selezioneOperaio
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMatricola = New System.Windows.Forms.Label()
        Me.lblNominativo = New System.Windows.Forms.Label()
        Me.chkSelezionato = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblMatricola, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNominativo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSelezionato, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(283, 80)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'lblMatricola
        '
        Me.lblMatricola.AutoSize = True
        Me.lblMatricola.BackColor = System.Drawing.Color.Transparent
        Me.lblMatricola.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMatricola.Font = New System.Drawing.Font("Stencil", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMatricola.Location = New System.Drawing.Point(3, 0)
        Me.lblMatricola.Name = "lblMatricola"
        Me.TableLayoutPanel1.SetRowSpan(Me.lblMatricola, 2)
        Me.lblMatricola.Size = New System.Drawing.Size(50, 80)
        Me.lblMatricola.TabIndex = 0
        Me.lblMatricola.Text = "8888"
        Me.lblMatricola.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNominativo
        '
        Me.lblNominativo.AutoSize = True
        Me.lblNominativo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNominativo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNominativo.Location = New System.Drawing.Point(59, 0)
        Me.lblNominativo.Name = "lblNominativo"
        Me.lblNominativo.Size = New System.Drawing.Size(221, 40)
        Me.lblNominativo.TabIndex = 1
        Me.lblNominativo.Text = "COGNOME"
        Me.lblNominativo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSelezionato
        '
        Me.chkSelezionato.AutoSize = True
        Me.chkSelezionato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkSelezionato.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelezionato.Location = New System.Drawing.Point(59, 43)
        Me.chkSelezionato.Name = "chkSelezionato"
        Me.chkSelezionato.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.chkSelezionato.Size = New System.Drawing.Size(221, 34)
        Me.chkSelezionato.TabIndex = 2
        Me.chkSelezionato.Text = "Appartenente al turno"
        Me.chkSelezionato.UseVisualStyleBackColor = True
        '
        'selezioneOperaio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "selezioneOperaio"
        Me.Size = New System.Drawing.Size(283, 80)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMatricola As System.Windows.Forms.Label
    Friend WithEvents lblNominativo As System.Windows.Forms.Label
    Friend WithEvents chkSelezionato As System.Windows.Forms.CheckBox

End Class
