<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class utilizzoMateriale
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
        Me.cmbQuantita = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdEliminaControllo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmbQuantita, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEliminaControllo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDescrizione, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(323, 157)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'cmbQuantita
        '
        Me.cmbQuantita.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbQuantita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuantita.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbQuantita.FormattingEnabled = True
        Me.cmbQuantita.Location = New System.Drawing.Point(186, 118)
        Me.cmbQuantita.Margin = New System.Windows.Forms.Padding(25, 4, 25, 4)
        Me.cmbQuantita.Name = "cmbQuantita"
        Me.cmbQuantita.Size = New System.Drawing.Size(112, 24)
        Me.cmbQuantita.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 104)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(151, 53)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Quantità"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdEliminaControllo
        '
        Me.cmdEliminaControllo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdEliminaControllo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEliminaControllo.ForeColor = System.Drawing.Color.DarkRed
        Me.cmdEliminaControllo.Image = My.Resources.Knob_Cancel
        Me.cmdEliminaControllo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEliminaControllo.Location = New System.Drawing.Point(166, 4)
        Me.cmdEliminaControllo.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.cmdEliminaControllo.Name = "cmdEliminaControllo"
        Me.cmdEliminaControllo.Size = New System.Drawing.Size(152, 44)
        Me.cmdEliminaControllo.TabIndex = 6
        Me.cmdEliminaControllo.Text = "ELIMINA"
        Me.cmdEliminaControllo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEliminaControllo.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdEliminaControllo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'lblDescrizione
        '
        Me.lblDescrizione.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDescrizione, 2)
        Me.lblDescrizione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescrizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizione.Location = New System.Drawing.Point(5, 52)
        Me.lblDescrizione.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(313, 52)
        Me.lblDescrizione.TabIndex = 9
        Me.lblDescrizione.Text = "Selezionare il materiale selezionato"
        Me.lblDescrizione.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'utilizzoMateriale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "utilizzoMateriale"
        Me.Size = New System.Drawing.Size(323, 157)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdEliminaControllo As System.Windows.Forms.Button
    Friend WithEvents lblDescrizione As System.Windows.Forms.Label
    Friend WithEvents cmbQuantita As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
