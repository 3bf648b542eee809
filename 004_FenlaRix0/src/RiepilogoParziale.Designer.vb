<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RiepilogoParziale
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDatiUtente = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdIndietro = New System.Windows.Forms.Button()
        Me.cmdAvanti = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTipoCantiere = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTipoLavoro = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCantiere = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblZona = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grdOperai = New System.Windows.Forms.DataGridView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.grdPale = New System.Windows.Forms.DataGridView()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.grdMacchine = New System.Windows.Forms.DataGridView()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.grdEsplosivi = New System.Windows.Forms.DataGridView()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.grdMateriale = New System.Windows.Forms.DataGridView()
        Me.tabRipiena = New System.Windows.Forms.TabPage()
        Me.grdRipiena = New System.Windows.Forms.DataGridView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTotProduzione = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMetriRampe = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.grdOperai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.grdPale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.grdMacchine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.grdEsplosivi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        CType(Me.grdMateriale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRipiena.SuspendLayout()
        CType(Me.grdRipiena, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblDatiUtente, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1024, 768)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblDatiUtente
        '
        Me.lblDatiUtente.AutoSize = True
        Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
        Me.lblDatiUtente.Location = New System.Drawing.Point(3, 0)
        Me.lblDatiUtente.Name = "lblDatiUtente"
        Me.lblDatiUtente.Size = New System.Drawing.Size(1018, 153)
        Me.lblDatiUtente.TabIndex = 4
        Me.lblDatiUtente.Text = "DATI CAPOTURNO (COGNOME NOME) DATA INSERIMENTO TURNO"
        Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdIndietro, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAvanti, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 616)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1018, 149)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'cmdIndietro
        '
        Me.cmdIndietro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdIndietro.Font = New System.Drawing.Font("Arial Black", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIndietro.Location = New System.Drawing.Point(3, 3)
        Me.cmdIndietro.Name = "cmdIndietro"
        Me.cmdIndietro.Size = New System.Drawing.Size(503, 143)
        Me.cmdIndietro.TabIndex = 0
        Me.cmdIndietro.Text = "MODIFICA DATI"
        Me.cmdIndietro.UseVisualStyleBackColor = True
        '
        'cmdAvanti
        '
        Me.cmdAvanti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAvanti.Font = New System.Drawing.Font("Arial Black", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAvanti.Location = New System.Drawing.Point(512, 3)
        Me.cmdAvanti.Name = "cmdAvanti"
        Me.cmdAvanti.Size = New System.Drawing.Size(503, 143)
        Me.cmdAvanti.TabIndex = 1
        Me.cmdAvanti.Text = "CONFERMA E PROCEDI"
        Me.cmdAvanti.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.tabRipiena)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(3, 156)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1018, 454)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1010, 425)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Riepilogo Lavoro"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblTotProduzione, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label9, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTipoCantiere, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTipoLavoro, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblCantiere, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblZona, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.lblMetriRampe, 1, 4)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 6
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1004, 419)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'lblTipoCantiere
        '
        Me.lblTipoCantiere.AutoSize = True
        Me.lblTipoCantiere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTipoCantiere.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoCantiere.Location = New System.Drawing.Point(354, 201)
        Me.lblTipoCantiere.Name = "lblTipoCantiere"
        Me.lblTipoCantiere.Size = New System.Drawing.Size(647, 67)
        Me.lblTipoCantiere.TabIndex = 7
        Me.lblTipoCantiere.Text = "Label8"
        Me.lblTipoCantiere.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 201)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(345, 67)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Tipo cantiere"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTipoLavoro
        '
        Me.lblTipoLavoro.AutoSize = True
        Me.lblTipoLavoro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTipoLavoro.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoLavoro.Location = New System.Drawing.Point(354, 134)
        Me.lblTipoLavoro.Name = "lblTipoLavoro"
        Me.lblTipoLavoro.Size = New System.Drawing.Size(647, 67)
        Me.lblTipoLavoro.TabIndex = 5
        Me.lblTipoLavoro.Text = "Label6"
        Me.lblTipoLavoro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(345, 67)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Tipo lavoro"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCantiere
        '
        Me.lblCantiere.AutoSize = True
        Me.lblCantiere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCantiere.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantiere.Location = New System.Drawing.Point(354, 67)
        Me.lblCantiere.Name = "lblCantiere"
        Me.lblCantiere.Size = New System.Drawing.Size(647, 67)
        Me.lblCantiere.TabIndex = 3
        Me.lblCantiere.Text = "Label4"
        Me.lblCantiere.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(345, 67)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Cantiere"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZona
        '
        Me.lblZona.AutoSize = True
        Me.lblZona.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblZona.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZona.Location = New System.Drawing.Point(354, 0)
        Me.lblZona.Name = "lblZona"
        Me.lblZona.Size = New System.Drawing.Size(647, 67)
        Me.lblZona.TabIndex = 1
        Me.lblZona.Text = "Label2"
        Me.lblZona.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(345, 67)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Zona"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grdOperai)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1010, 425)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ore Operai"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grdOperai
        '
        Me.grdOperai.AllowUserToAddRows = False
        Me.grdOperai.AllowUserToDeleteRows = False
        Me.grdOperai.AllowUserToOrderColumns = True
        Me.grdOperai.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdOperai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdOperai.Location = New System.Drawing.Point(3, 3)
        Me.grdOperai.Name = "grdOperai"
        Me.grdOperai.ReadOnly = True
        Me.grdOperai.Size = New System.Drawing.Size(1004, 419)
        Me.grdOperai.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.grdPale)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1010, 425)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Utilizzo Pale"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'grdPale
        '
        Me.grdPale.AllowUserToAddRows = False
        Me.grdPale.AllowUserToDeleteRows = False
        Me.grdPale.AllowUserToOrderColumns = True
        Me.grdPale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPale.Location = New System.Drawing.Point(0, 0)
        Me.grdPale.Name = "grdPale"
        Me.grdPale.ReadOnly = True
        Me.grdPale.Size = New System.Drawing.Size(1010, 425)
        Me.grdPale.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.grdMacchine)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1010, 425)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Utilizzo Macchine"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'grdMacchine
        '
        Me.grdMacchine.AllowUserToAddRows = False
        Me.grdMacchine.AllowUserToDeleteRows = False
        Me.grdMacchine.AllowUserToOrderColumns = True
        Me.grdMacchine.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMacchine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMacchine.Location = New System.Drawing.Point(0, 0)
        Me.grdMacchine.Name = "grdMacchine"
        Me.grdMacchine.ReadOnly = True
        Me.grdMacchine.Size = New System.Drawing.Size(1010, 425)
        Me.grdMacchine.TabIndex = 0
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.grdEsplosivi)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(1010, 425)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Utilizzo Esplosivi"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'grdEsplosivi
        '
        Me.grdEsplosivi.AllowUserToAddRows = False
        Me.grdEsplosivi.AllowUserToDeleteRows = False
        Me.grdEsplosivi.AllowUserToOrderColumns = True
        Me.grdEsplosivi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdEsplosivi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdEsplosivi.Location = New System.Drawing.Point(0, 0)
        Me.grdEsplosivi.Name = "grdEsplosivi"
        Me.grdEsplosivi.ReadOnly = True
        Me.grdEsplosivi.Size = New System.Drawing.Size(1010, 425)
        Me.grdEsplosivi.TabIndex = 0
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.grdMateriale)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(1010, 425)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Utilizzo Materiale"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'grdMateriale
        '
        Me.grdMateriale.AllowUserToAddRows = False
        Me.grdMateriale.AllowUserToDeleteRows = False
        Me.grdMateriale.AllowUserToOrderColumns = True
        Me.grdMateriale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMateriale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMateriale.Location = New System.Drawing.Point(0, 0)
        Me.grdMateriale.Name = "grdMateriale"
        Me.grdMateriale.ReadOnly = True
        Me.grdMateriale.Size = New System.Drawing.Size(1010, 425)
        Me.grdMateriale.TabIndex = 0
        '
        'tabRipiena
        '
        Me.tabRipiena.Controls.Add(Me.grdRipiena)
        Me.tabRipiena.Location = New System.Drawing.Point(4, 25)
        Me.tabRipiena.Name = "tabRipiena"
        Me.tabRipiena.Size = New System.Drawing.Size(1010, 425)
        Me.tabRipiena.TabIndex = 7
        Me.tabRipiena.Text = "Mezzi Ripiena"
        Me.tabRipiena.UseVisualStyleBackColor = True
        '
        'grdRipiena
        '
        Me.grdRipiena.AllowUserToAddRows = False
        Me.grdRipiena.AllowUserToDeleteRows = False
        Me.grdRipiena.AllowUserToOrderColumns = True
        Me.grdRipiena.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRipiena.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRipiena.Location = New System.Drawing.Point(0, 0)
        Me.grdRipiena.Name = "grdRipiena"
        Me.grdRipiena.ReadOnly = True
        Me.grdRipiena.Size = New System.Drawing.Size(1010, 425)
        Me.grdRipiena.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(3, 335)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(345, 84)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Produzione effettuata"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotProduzione
        '
        Me.lblTotProduzione.AutoSize = True
        Me.lblTotProduzione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotProduzione.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotProduzione.ForeColor = System.Drawing.Color.Red
        Me.lblTotProduzione.Location = New System.Drawing.Point(354, 335)
        Me.lblTotProduzione.Name = "lblTotProduzione"
        Me.lblTotProduzione.Size = New System.Drawing.Size(647, 84)
        Me.lblTotProduzione.TabIndex = 11
        Me.lblTotProduzione.Text = "Label10"
        Me.lblTotProduzione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 268)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(345, 67)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Metri scavo rampe"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMetriRampe
        '
        Me.lblMetriRampe.AutoSize = True
        Me.lblMetriRampe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMetriRampe.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMetriRampe.Location = New System.Drawing.Point(354, 268)
        Me.lblMetriRampe.Name = "lblMetriRampe"
        Me.lblMetriRampe.Size = New System.Drawing.Size(647, 67)
        Me.lblMetriRampe.TabIndex = 13
        Me.lblMetriRampe.Text = "Label4"
        Me.lblMetriRampe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RiepilogoParziale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "RiepilogoParziale"
        Me.Text = "Riepilogo inserimento corrente"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.grdOperai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.grdPale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.grdMacchine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        CType(Me.grdEsplosivi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        CType(Me.grdMateriale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRipiena.ResumeLayout(False)
        CType(Me.grdRipiena, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDatiUtente As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdIndietro As System.Windows.Forms.Button
    Friend WithEvents cmdAvanti As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents tabRipiena As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTipoCantiere As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblTipoLavoro As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCantiere As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblZona As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdOperai As System.Windows.Forms.DataGridView
    Friend WithEvents grdPale As System.Windows.Forms.DataGridView
    Friend WithEvents grdMacchine As System.Windows.Forms.DataGridView
    Friend WithEvents grdEsplosivi As System.Windows.Forms.DataGridView
    Friend WithEvents grdMateriale As System.Windows.Forms.DataGridView
    Friend WithEvents grdRipiena As System.Windows.Forms.DataGridView
    Friend WithEvents lblTotProduzione As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMetriRampe As System.Windows.Forms.Label

End Class
