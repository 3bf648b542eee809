<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DettagliRapportino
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
        Me.cmdStampaRiepilogo = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DatiPersonale = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdModificaPersonale = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdPersonale = New System.Windows.Forms.DataGridView()
        Me.DatiPale = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdModificaPale = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grdPale = New System.Windows.Forms.DataGridView()
        Me.BoxDatiMacchine = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdModificaMacchine = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grdMacchine = New System.Windows.Forms.DataGridView()
        Me.BoxDatiMezzi = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdModificaMezzi = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grdMezzi = New System.Windows.Forms.DataGridView()
        Me.BoxDatiMateriali = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdModificaMateriali = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grdMateriali = New System.Windows.Forms.DataGridView()
        Me.BoxDatiEsplosivo = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdModificaEsplosivo = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grdEsplosivo = New System.Windows.Forms.DataGridView()
        Me.grdGlobale.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.DatiPersonale.SuspendLayout()
        CType(Me.grdPersonale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DatiPale.SuspendLayout()
        CType(Me.grdPale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BoxDatiMacchine.SuspendLayout()
        CType(Me.grdMacchine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BoxDatiMezzi.SuspendLayout()
        CType(Me.grdMezzi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BoxDatiMateriali.SuspendLayout()
        CType(Me.grdMateriali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BoxDatiEsplosivo.SuspendLayout()
        CType(Me.grdEsplosivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdGlobale
        '
        Me.grdGlobale.ColumnCount = 1
        Me.grdGlobale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.grdGlobale.Controls.Add(Me.lblDatiUtente, 0, 0)
        Me.grdGlobale.Controls.Add(Me.TableLayoutPanel1, 0, 3)
        Me.grdGlobale.Controls.Add(Me.Panel1, 0, 2)
        Me.grdGlobale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGlobale.Location = New System.Drawing.Point(0, 0)
        Me.grdGlobale.Name = "grdGlobale"
        Me.grdGlobale.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.grdGlobale.RowCount = 4
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.81081!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 81.08108!))
        Me.grdGlobale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.108109!))
        Me.grdGlobale.Size = New System.Drawing.Size(1008, 800)
        Me.grdGlobale.TabIndex = 4
        '
        'lblDatiUtente
        '
        Me.lblDatiUtente.AutoSize = True
        Me.lblDatiUtente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatiUtente.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatiUtente.ForeColor = System.Drawing.Color.Blue
        Me.lblDatiUtente.Location = New System.Drawing.Point(13, 0)
        Me.lblDatiUtente.Name = "lblDatiUtente"
        Me.lblDatiUtente.Size = New System.Drawing.Size(982, 86)
        Me.lblDatiUtente.TabIndex = 0
        Me.lblDatiUtente.Text = "DATI CAPOTURNO (COGNOME NOME) DATA INSERIMENTO TURNO"
        Me.lblDatiUtente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdStampaRiepilogo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAnnulla, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(13, 737)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(982, 60)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'cmdStampaRiepilogo
        '
        Me.cmdStampaRiepilogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdStampaRiepilogo.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStampaRiepilogo.Location = New System.Drawing.Point(494, 3)
        Me.cmdStampaRiepilogo.Name = "cmdStampaRiepilogo"
        Me.cmdStampaRiepilogo.Size = New System.Drawing.Size(485, 54)
        Me.cmdStampaRiepilogo.TabIndex = 1
        Me.cmdStampaRiepilogo.Text = "STAMPA RIEPILOGO"
        Me.cmdStampaRiepilogo.UseVisualStyleBackColor = True
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAnnulla.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.Location = New System.Drawing.Point(3, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(485, 54)
        Me.cmdAnnulla.TabIndex = 0
        Me.cmdAnnulla.Text = "TORNA ALL'ELENCO DEI RAPPORTINI"
        Me.cmdAnnulla.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(13, 89)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(982, 642)
        Me.Panel1.TabIndex = 6
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.DatiPersonale)
        Me.FlowLayoutPanel1.Controls.Add(Me.DatiPale)
        Me.FlowLayoutPanel1.Controls.Add(Me.BoxDatiMacchine)
        Me.FlowLayoutPanel1.Controls.Add(Me.BoxDatiMezzi)
        Me.FlowLayoutPanel1.Controls.Add(Me.BoxDatiMateriali)
        Me.FlowLayoutPanel1.Controls.Add(Me.BoxDatiEsplosivo)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(982, 642)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'DatiPersonale
        '
        Me.DatiPersonale.ColumnCount = 1
        Me.DatiPersonale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DatiPersonale.Controls.Add(Me.cmdModificaPersonale, 0, 2)
        Me.DatiPersonale.Controls.Add(Me.Label1, 0, 0)
        Me.DatiPersonale.Controls.Add(Me.grdPersonale, 0, 1)
        Me.DatiPersonale.Location = New System.Drawing.Point(3, 3)
        Me.DatiPersonale.Name = "DatiPersonale"
        Me.DatiPersonale.RowCount = 3
        Me.DatiPersonale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.DatiPersonale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.DatiPersonale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DatiPersonale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.DatiPersonale.Size = New System.Drawing.Size(800, 250)
        Me.DatiPersonale.TabIndex = 0
        '
        'cmdModificaPersonale
        '
        Me.cmdModificaPersonale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdModificaPersonale.Location = New System.Drawing.Point(311, 223)
        Me.cmdModificaPersonale.Name = "cmdModificaPersonale"
        Me.cmdModificaPersonale.Size = New System.Drawing.Size(177, 24)
        Me.cmdModificaPersonale.TabIndex = 0
        Me.cmdModificaPersonale.Text = "MODIFICA DATI"
        Me.cmdModificaPersonale.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(289, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(221, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "DETTAGLIO PERSONALE"
        '
        'grdPersonale
        '
        Me.grdPersonale.AllowUserToAddRows = False
        Me.grdPersonale.AllowUserToDeleteRows = False
        Me.grdPersonale.AllowUserToOrderColumns = True
        Me.grdPersonale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPersonale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPersonale.Location = New System.Drawing.Point(3, 23)
        Me.grdPersonale.Name = "grdPersonale"
        Me.grdPersonale.ReadOnly = True
        Me.grdPersonale.Size = New System.Drawing.Size(794, 194)
        Me.grdPersonale.TabIndex = 2
        '
        'DatiPale
        '
        Me.DatiPale.ColumnCount = 1
        Me.DatiPale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DatiPale.Controls.Add(Me.cmdModificaPale, 0, 2)
        Me.DatiPale.Controls.Add(Me.Label2, 0, 0)
        Me.DatiPale.Controls.Add(Me.grdPale, 0, 1)
        Me.DatiPale.Location = New System.Drawing.Point(3, 259)
        Me.DatiPale.Name = "DatiPale"
        Me.DatiPale.RowCount = 3
        Me.DatiPale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.DatiPale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.DatiPale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.DatiPale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.DatiPale.Size = New System.Drawing.Size(800, 250)
        Me.DatiPale.TabIndex = 1
        '
        'cmdModificaPale
        '
        Me.cmdModificaPale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdModificaPale.Location = New System.Drawing.Point(311, 223)
        Me.cmdModificaPale.Name = "cmdModificaPale"
        Me.cmdModificaPale.Size = New System.Drawing.Size(177, 24)
        Me.cmdModificaPale.TabIndex = 0
        Me.cmdModificaPale.Text = "MODIFICA DATI"
        Me.cmdModificaPale.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(330, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "UTILIZZO PALE"
        '
        'grdPale
        '
        Me.grdPale.AllowUserToAddRows = False
        Me.grdPale.AllowUserToDeleteRows = False
        Me.grdPale.AllowUserToOrderColumns = True
        Me.grdPale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPale.Location = New System.Drawing.Point(3, 23)
        Me.grdPale.Name = "grdPale"
        Me.grdPale.ReadOnly = True
        Me.grdPale.Size = New System.Drawing.Size(794, 194)
        Me.grdPale.TabIndex = 2
        '
        'BoxDatiMacchine
        '
        Me.BoxDatiMacchine.ColumnCount = 1
        Me.BoxDatiMacchine.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BoxDatiMacchine.Controls.Add(Me.cmdModificaMacchine, 0, 2)
        Me.BoxDatiMacchine.Controls.Add(Me.Label3, 0, 0)
        Me.BoxDatiMacchine.Controls.Add(Me.grdMacchine, 0, 1)
        Me.BoxDatiMacchine.Location = New System.Drawing.Point(3, 515)
        Me.BoxDatiMacchine.Name = "BoxDatiMacchine"
        Me.BoxDatiMacchine.RowCount = 3
        Me.BoxDatiMacchine.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiMacchine.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.BoxDatiMacchine.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.BoxDatiMacchine.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiMacchine.Size = New System.Drawing.Size(800, 250)
        Me.BoxDatiMacchine.TabIndex = 2
        '
        'cmdModificaMacchine
        '
        Me.cmdModificaMacchine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdModificaMacchine.Location = New System.Drawing.Point(311, 223)
        Me.cmdModificaMacchine.Name = "cmdModificaMacchine"
        Me.cmdModificaMacchine.Size = New System.Drawing.Size(177, 24)
        Me.cmdModificaMacchine.TabIndex = 0
        Me.cmdModificaMacchine.Text = "MODIFICA DATI"
        Me.cmdModificaMacchine.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(306, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(187, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "UTILIZZO MACCHINE"
        '
        'grdMacchine
        '
        Me.grdMacchine.AllowUserToAddRows = False
        Me.grdMacchine.AllowUserToDeleteRows = False
        Me.grdMacchine.AllowUserToOrderColumns = True
        Me.grdMacchine.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMacchine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMacchine.Location = New System.Drawing.Point(3, 23)
        Me.grdMacchine.Name = "grdMacchine"
        Me.grdMacchine.ReadOnly = True
        Me.grdMacchine.Size = New System.Drawing.Size(794, 194)
        Me.grdMacchine.TabIndex = 2
        '
        'BoxDatiMezzi
        '
        Me.BoxDatiMezzi.ColumnCount = 1
        Me.BoxDatiMezzi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BoxDatiMezzi.Controls.Add(Me.cmdModificaMezzi, 0, 2)
        Me.BoxDatiMezzi.Controls.Add(Me.Label4, 0, 0)
        Me.BoxDatiMezzi.Controls.Add(Me.grdMezzi, 0, 1)
        Me.BoxDatiMezzi.Location = New System.Drawing.Point(3, 771)
        Me.BoxDatiMezzi.Name = "BoxDatiMezzi"
        Me.BoxDatiMezzi.RowCount = 3
        Me.BoxDatiMezzi.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiMezzi.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.BoxDatiMezzi.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.BoxDatiMezzi.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiMezzi.Size = New System.Drawing.Size(800, 250)
        Me.BoxDatiMezzi.TabIndex = 3
        '
        'cmdModificaMezzi
        '
        Me.cmdModificaMezzi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdModificaMezzi.Location = New System.Drawing.Point(311, 223)
        Me.cmdModificaMezzi.Name = "cmdModificaMezzi"
        Me.cmdModificaMezzi.Size = New System.Drawing.Size(177, 24)
        Me.cmdModificaMezzi.TabIndex = 0
        Me.cmdModificaMezzi.Text = "MODIFICA DATI"
        Me.cmdModificaMezzi.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(326, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "UTILIZZO MEZZI"
        '
        'grdMezzi
        '
        Me.grdMezzi.AllowUserToAddRows = False
        Me.grdMezzi.AllowUserToDeleteRows = False
        Me.grdMezzi.AllowUserToOrderColumns = True
        Me.grdMezzi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMezzi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMezzi.Location = New System.Drawing.Point(3, 23)
        Me.grdMezzi.Name = "grdMezzi"
        Me.grdMezzi.ReadOnly = True
        Me.grdMezzi.Size = New System.Drawing.Size(794, 194)
        Me.grdMezzi.TabIndex = 2
        '
        'BoxDatiMateriali
        '
        Me.BoxDatiMateriali.ColumnCount = 1
        Me.BoxDatiMateriali.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BoxDatiMateriali.Controls.Add(Me.cmdModificaMateriali, 0, 2)
        Me.BoxDatiMateriali.Controls.Add(Me.Label5, 0, 0)
        Me.BoxDatiMateriali.Controls.Add(Me.grdMateriali, 0, 1)
        Me.BoxDatiMateriali.Location = New System.Drawing.Point(3, 1027)
        Me.BoxDatiMateriali.Name = "BoxDatiMateriali"
        Me.BoxDatiMateriali.RowCount = 3
        Me.BoxDatiMateriali.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiMateriali.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.BoxDatiMateriali.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.BoxDatiMateriali.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiMateriali.Size = New System.Drawing.Size(800, 250)
        Me.BoxDatiMateriali.TabIndex = 4
        '
        'cmdModificaMateriali
        '
        Me.cmdModificaMateriali.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdModificaMateriali.Location = New System.Drawing.Point(311, 223)
        Me.cmdModificaMateriali.Name = "cmdModificaMateriali"
        Me.cmdModificaMateriali.Size = New System.Drawing.Size(177, 24)
        Me.cmdModificaMateriali.TabIndex = 0
        Me.cmdModificaMateriali.Text = "MODIFICA DATI"
        Me.cmdModificaMateriali.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(305, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(189, 20)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "UTILIZZO MATERIALI"
        '
        'grdMateriali
        '
        Me.grdMateriali.AllowUserToAddRows = False
        Me.grdMateriali.AllowUserToDeleteRows = False
        Me.grdMateriali.AllowUserToOrderColumns = True
        Me.grdMateriali.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMateriali.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMateriali.Location = New System.Drawing.Point(3, 23)
        Me.grdMateriali.Name = "grdMateriali"
        Me.grdMateriali.ReadOnly = True
        Me.grdMateriali.Size = New System.Drawing.Size(794, 194)
        Me.grdMateriali.TabIndex = 2
        '
        'BoxDatiEsplosivo
        '
        Me.BoxDatiEsplosivo.ColumnCount = 1
        Me.BoxDatiEsplosivo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BoxDatiEsplosivo.Controls.Add(Me.cmdModificaEsplosivo, 0, 2)
        Me.BoxDatiEsplosivo.Controls.Add(Me.Label6, 0, 0)
        Me.BoxDatiEsplosivo.Controls.Add(Me.grdEsplosivo, 0, 1)
        Me.BoxDatiEsplosivo.Location = New System.Drawing.Point(3, 1283)
        Me.BoxDatiEsplosivo.Name = "BoxDatiEsplosivo"
        Me.BoxDatiEsplosivo.RowCount = 3
        Me.BoxDatiEsplosivo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiEsplosivo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.BoxDatiEsplosivo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.BoxDatiEsplosivo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BoxDatiEsplosivo.Size = New System.Drawing.Size(800, 250)
        Me.BoxDatiEsplosivo.TabIndex = 5
        '
        'cmdModificaEsplosivo
        '
        Me.cmdModificaEsplosivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdModificaEsplosivo.Location = New System.Drawing.Point(311, 223)
        Me.cmdModificaEsplosivo.Name = "cmdModificaEsplosivo"
        Me.cmdModificaEsplosivo.Size = New System.Drawing.Size(177, 24)
        Me.cmdModificaEsplosivo.TabIndex = 0
        Me.cmdModificaEsplosivo.Text = "MODIFICA DATI"
        Me.cmdModificaEsplosivo.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(302, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(195, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "UTILIZZO ESPLOSIVO"
        '
        'grdEsplosivo
        '
        Me.grdEsplosivo.AllowUserToAddRows = False
        Me.grdEsplosivo.AllowUserToDeleteRows = False
        Me.grdEsplosivo.AllowUserToOrderColumns = True
        Me.grdEsplosivo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdEsplosivo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdEsplosivo.Location = New System.Drawing.Point(3, 23)
        Me.grdEsplosivo.Name = "grdEsplosivo"
        Me.grdEsplosivo.ReadOnly = True
        Me.grdEsplosivo.Size = New System.Drawing.Size(794, 194)
        Me.grdEsplosivo.TabIndex = 2
        '
        'DettagliRapportino
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1008, 800)
        Me.Controls.Add(Me.grdGlobale)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "DettagliRapportino"
        Me.Text = "DettagliRapportino"
        Me.grdGlobale.ResumeLayout(False)
        Me.grdGlobale.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.DatiPersonale.ResumeLayout(False)
        Me.DatiPersonale.PerformLayout()
        CType(Me.grdPersonale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DatiPale.ResumeLayout(False)
        Me.DatiPale.PerformLayout()
        CType(Me.grdPale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BoxDatiMacchine.ResumeLayout(False)
        Me.BoxDatiMacchine.PerformLayout()
        CType(Me.grdMacchine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BoxDatiMezzi.ResumeLayout(False)
        Me.BoxDatiMezzi.PerformLayout()
        CType(Me.grdMezzi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BoxDatiMateriali.ResumeLayout(False)
        Me.BoxDatiMateriali.PerformLayout()
        CType(Me.grdMateriali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BoxDatiEsplosivo.ResumeLayout(False)
        Me.BoxDatiEsplosivo.PerformLayout()
        CType(Me.grdEsplosivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdGlobale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDatiUtente As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAnnulla As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DatiPersonale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdModificaPersonale As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdPersonale As System.Windows.Forms.DataGridView
    Friend WithEvents DatiPale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdModificaPale As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grdPale As System.Windows.Forms.DataGridView
    Friend WithEvents BoxDatiMacchine As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdModificaMacchine As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grdMacchine As System.Windows.Forms.DataGridView
    Friend WithEvents BoxDatiMezzi As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdModificaMezzi As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grdMezzi As System.Windows.Forms.DataGridView
    Friend WithEvents BoxDatiMateriali As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdModificaMateriali As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grdMateriali As System.Windows.Forms.DataGridView
    Friend WithEvents BoxDatiEsplosivo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdModificaEsplosivo As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grdEsplosivo As System.Windows.Forms.DataGridView
    Friend WithEvents cmdStampaRiepilogo As System.Windows.Forms.Button
End Class
