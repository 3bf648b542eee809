/*
 * Provides a window for maintaining functional groups: a grid lists all groups, and clicking one
 * loads it into a description box and a grid of the features linked to it. A single data context,
 * db, is created with the form and shared by every repository call and every SaveChanges. The
 * field gruppoCorrente holds the group being edited, and each button handler reads it. Three
 * helpers switch the buttons between the idle, new and edit states. Every write operation ends by
 * clearing the fields, disabling them, resetting the buttons and reloading the group grid.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using EVNODOR.Authorizations.DAL.Repository;
using EVNODOR.Authorizations.DAL.Model;
using EVNODOR.Authorizations.DAL;

namespace EVNODOR.Authorizations.View
{
    public class GruppiFunzionaliView : Form
    {
        /// <summary>
        /// Null until the user presses Nuovo or clicks a group row. After that it is either a fresh
        /// instance or the group returned by GetGroupById.
        /// </summary>
        GruppiFunzionali gruppoCorrente;
        private TableLayoutPanel tableLayoutPanel1;
        private DataGridView grdGroups;
        private TableLayoutPanel tableLayoutPanel2;
        private TableLayoutPanel tableLayoutPanel3;
        private Button btnNew;
        private Button btnSave;
        private Button btnDelete;
        private Button btnModify;
        private TextBox txtDescrizione;
        private Label label3;
        private GroupBox grpElenco;
        private TableLayoutPanel tableLayoutPanel4;
        private DataGridView grdFeatures;
        private Button cmdAddFeature;
        private Button cmdRemoveFeature;
        /// <summary>
        /// Created once per form. Whatever the repository adds or loads through it stays pending
        /// until db.SaveChanges is called.
        /// </summary>
        SecurityDataModel db = AuthorizationGlobals.Instance.GetNewSecurityDataContext();

        GruppiFunzionaliRepository repository = new GruppiFunzionaliRepository();

        private IContainer components = null;

        public GruppiFunzionaliView()
        {
            // InitializeComponent must run first, because every later call touches controls it
            // creates.
            InitializeComponent();
            SvuotaCampi();
            DisabilitaCampi();
            InitBtn();
            AggiornaGriglia();
        }

        private void AggiornaGriglia()
        {
            try
            {
                this.grdGroups.DataSource = repository.GetAllGruppiFunzionali(db);
                // Hides the first column. Its cells can still be read, so the click handler reads
                // the Id cell by name.
                this.grdGroups.Columns[0].Visible = false;
                this.grdGroups.AutoResizeColumns();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore aggiornamento elenco gruppi funzionali. " + ex.Message, "Errore", MessageBoxButtons.OK);
            }
        }

        /// <summary>
        /// Idle state: only Nuovo is enabled, because no group is selected.
        /// </summary>
        private void InitBtn()
        {
            this.btnDelete.Enabled = false;
            this.btnSave.Enabled = false;
            this.btnModify.Enabled = false;
            this.btnNew.Enabled = true;
        }

        /// <summary>
        /// Edit state after a row click: Modifica and Elimina act on the loaded group, and Salva
        /// stays off because it adds a new record.
        /// </summary>
        private void ModBtn()
        {
            this.btnDelete.Enabled = true;
            this.btnSave.Enabled = false;
            this.btnModify.Enabled = true;
            this.btnNew.Enabled = true;
        }

        /// <summary>
        /// New state: only Salva can store the unsaved group, so Modifica and Elimina are disabled.
        /// </summary>
        private void NewBtn()
        {
            this.btnDelete.Enabled = false;
            this.btnSave.Enabled = true;
            this.btnModify.Enabled = false;
            this.btnNew.Enabled = true;
        }

        private void DisabilitaCampi()
        {
            this.txtDescrizione.Enabled = false;
            // Disabling the group box also disables the feature grid and both feature buttons
            // inside it.
            this.grpElenco.Enabled = false;
        }

        private void AbilitaCampi()
        {
            this.txtDescrizione.Enabled = true;
            this.grpElenco.Enabled = true;            
        }

        private void SvuotaCampi()
        {
            this.txtDescrizione.Text = string.Empty;
            this.grdFeatures.DataSource = null;
        }

        private void btnNew_Click(object sender, EventArgs e)
        {
            this.gruppoCorrente = new GruppiFunzionali();
            SvuotaCampi();
            AbilitaCampi();
            NewBtn();
        }

        private void AggiornaDati()
        {
            this.gruppoCorrente.Descrizione = this.txtDescrizione.Text;
        }

        private void AggiornaVista()
        {
            this.txtDescrizione.Text = this.gruppoCorrente.Descrizione;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                AggiornaDati();
                repository.Add(db, this.gruppoCorrente);
                db.SaveChanges();
                SvuotaCampi();
                DisabilitaCampi();
                InitBtn();
                AggiornaGriglia();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore salvataggio gruppo funzionale. " + ex.Message, "Errore", MessageBoxButtons.OK);
            }
        }

        private void btnModify_Click(object sender, EventArgs e)
        {
            try
            {
                AggiornaDati();
                db.SaveChanges();
                SvuotaCampi();
                DisabilitaCampi();
                InitBtn();
                AggiornaGriglia();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore modifica gruppo funzionale. " + ex.Message, "Errore", MessageBoxButtons.OK);
            }
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            try
            {
                // The repository call runs only on Yes. The reset steps after it run whatever the
                // user answers.
                if (MessageBox.Show("Eliminare il gruppo funzionale selezionato?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                    repository.Delete(db, this.gruppoCorrente);

                SvuotaCampi();
                DisabilitaCampi();
                InitBtn();
                AggiornaGriglia();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore eliminazione gruppo funzionale. " + ex.Message, "Errore", MessageBoxButtons.OK);
            }
        }

        private void AggiornaElencoFunzionalita()
        {
            try
            {
                // A group that has no positive Id is skipped, such as one just created with Nuovo.
                // In that case the feature grid keeps whatever it showed before.
                if(this.gruppoCorrente != null && this.gruppoCorrente.Id > 0)
                {
                    this.grdFeatures.DataSource = repository.GetFeaturesByGroupId(db, this.gruppoCorrente.Id);
                    this.grdFeatures.Columns[0].Visible = false;
                    this.grdFeatures.AutoResizeColumns();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore caricamento elenco funzionalità del gruppo corrente. " + ex.Message, "Errore", MessageBoxButtons.OK);
            }
        }

        private void grdGruppi_Click(object sender, DataGridViewCellEventArgs e)
        {
            // The grid is set to full-row selection, so the first selected cell gives the clicked
            // row. The row's Id is then used to reload the group from db.
            if (this.grdGroups.SelectedCells.Count > 0)
            {
                var row = this.grdGroups.Rows[this.grdGroups.SelectedCells[0].RowIndex];                
                this.gruppoCorrente = repository.GetGroupById(db, (int)row.Cells["Id"].Value);
                AggiornaVista();
                ModBtn();
                AbilitaCampi();
                AggiornaElencoFunzionalita();
            }
        }

        private void cmdAddFeature_Click(object sender, EventArgs e)
        {
            try
            {
                AddFeatures addFeaturesView = new AddFeatures();
                addFeaturesView.GruppoCorrente = this.gruppoCorrente;
                // ShowDialog blocks until the dialog closes, so the reload below sees whatever the
                // dialog changed for this group.
                addFeaturesView.ShowDialog();

                AggiornaElencoFunzionalita();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore aggiunta funzionalità al gruppo corrente. " + ex.Message, "Errore", MessageBoxButtons.OK);
            }
        }

        private void cmdRemoveFeature_Click(object sender, EventArgs e)
        {
            try
            {
                // The confirmation is asked before checking for a selection. If no feature row is
                // selected, nothing happens after Yes.
                if (MessageBox.Show("Rimuovere la feature selezionata dal gruppo corrente?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
                    return;

                if (this.grdFeatures.SelectedCells.Count > 0)
                {
                    var row = this.grdFeatures.Rows[this.grdFeatures.SelectedCells[0].RowIndex];
                    // Passes the feature Id from the selected row together with the current
                    // group's Id.
                    repository.RemoveFeatureByFeatureAndGroup(db, (int)row.Cells["Id"].Value, this.gruppoCorrente.Id);
                    AggiornaElencoFunzionalita();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Errore rimozione funzionalità dal gruppo corrente. " + ex.Message, "Errore", MessageBoxButtons.OK);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout. The top 60% holds the description, the feature box and the buttons in
        /// the order Nuovo, Salva, Modifica, Elimina. The bottom 40% holds the group grid, whose
        /// CellClick is wired to grdGruppi_Click.
        /// </summary>
        private void InitializeComponent()
        {
            this.tableLayoutPanel1 = new TableLayoutPanel();
            this.grdGroups = new DataGridView();
            this.tableLayoutPanel2 = new TableLayoutPanel();
            this.tableLayoutPanel3 = new TableLayoutPanel();
            this.btnNew = new Button();
            this.btnSave = new Button();
            this.btnDelete = new Button();
            this.btnModify = new Button();
            this.txtDescrizione = new TextBox();
            this.label3 = new Label();
            this.grpElenco = new GroupBox();
            this.tableLayoutPanel4 = new TableLayoutPanel();
            this.grdFeatures = new DataGridView();
            this.cmdAddFeature = new Button();
            this.cmdRemoveFeature = new Button();
            this.tableLayoutPanel1.SuspendLayout();
            ((ISupportInitialize)this.grdGroups).BeginInit();
            this.tableLayoutPanel2.SuspendLayout();
            this.tableLayoutPanel3.SuspendLayout();
            this.grpElenco.SuspendLayout();
            this.tableLayoutPanel4.SuspendLayout();
            ((ISupportInitialize)this.grdFeatures).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 1;
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.tableLayoutPanel1.Controls.Add(this.grdGroups, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.tableLayoutPanel2, 0, 0);
            this.tableLayoutPanel1.Dock = DockStyle.Fill;
            this.tableLayoutPanel1.Location = new Point(0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 2;
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 60F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 40F));
            this.tableLayoutPanel1.Size = new Size(689, 551);
            this.tableLayoutPanel1.TabIndex = 2;
            // 
            // grdGroups
            // 
            this.grdGroups.AllowUserToAddRows = false;
            this.grdGroups.AllowUserToDeleteRows = false;
            this.grdGroups.AllowUserToOrderColumns = true;
            this.grdGroups.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grdGroups.Dock = DockStyle.Fill;
            this.grdGroups.Location = new Point(3, 333);
            this.grdGroups.Name = "grdGroups";
            this.grdGroups.ReadOnly = true;
            this.grdGroups.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.grdGroups.Size = new Size(683, 215);
            this.grdGroups.TabIndex = 0;
            this.grdGroups.CellClick += new DataGridViewCellEventHandler(this.grdGruppi_Click);
            // 
            // tableLayoutPanel2
            // 
            this.tableLayoutPanel2.ColumnCount = 2;
            this.tableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 30F));
            this.tableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 70F));
            this.tableLayoutPanel2.Controls.Add(this.tableLayoutPanel3, 0, 2);
            this.tableLayoutPanel2.Controls.Add(this.txtDescrizione, 1, 0);
            this.tableLayoutPanel2.Controls.Add(this.label3, 0, 0);
            this.tableLayoutPanel2.Controls.Add(this.grpElenco, 0, 1);
            this.tableLayoutPanel2.Dock = DockStyle.Fill;
            this.tableLayoutPanel2.Location = new Point(3, 3);
            this.tableLayoutPanel2.Name = "tableLayoutPanel2";
            this.tableLayoutPanel2.RowCount = 3;
            this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 15F));
            this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 70F));
            this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 15F));
            this.tableLayoutPanel2.Size = new Size(683, 324);
            this.tableLayoutPanel2.TabIndex = 1;
            // 
            // tableLayoutPanel3
            // 
            this.tableLayoutPanel3.ColumnCount = 4;
            this.tableLayoutPanel2.SetColumnSpan(this.tableLayoutPanel3, 2);
            this.tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
            this.tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
            this.tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
            this.tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
            this.tableLayoutPanel3.Controls.Add(this.btnNew, 0, 0);
            this.tableLayoutPanel3.Controls.Add(this.btnSave, 1, 0);
            this.tableLayoutPanel3.Controls.Add(this.btnDelete, 3, 0);
            this.tableLayoutPanel3.Controls.Add(this.btnModify, 2, 0);
            this.tableLayoutPanel3.Dock = DockStyle.Fill;
            this.tableLayoutPanel3.Location = new Point(3, 277);
            this.tableLayoutPanel3.Name = "tableLayoutPanel3";
            this.tableLayoutPanel3.RowCount = 1;
            this.tableLayoutPanel3.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            this.tableLayoutPanel3.Size = new Size(677, 44);
            this.tableLayoutPanel3.TabIndex = 4;
            // 
            // btnNew
            // 
            this.btnNew.Dock = DockStyle.Fill;
            this.btnNew.Location = new Point(10, 7);
            this.btnNew.Margin = new Padding(10, 7, 10, 7);
            this.btnNew.Name = "btnNew";
            this.btnNew.Size = new Size(149, 30);
            this.btnNew.TabIndex = 0;
            this.btnNew.Text = "Nuovo";
            this.btnNew.UseVisualStyleBackColor = true;
            this.btnNew.Click += new EventHandler(this.btnNew_Click);
            // 
            // btnSave
            // 
            this.btnSave.Dock = DockStyle.Fill;
            this.btnSave.Location = new Point(179, 7);
            this.btnSave.Margin = new Padding(10, 7, 10, 7);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new Size(149, 30);
            this.btnSave.TabIndex = 1;
            this.btnSave.Text = "Salva";
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Click += new EventHandler(this.btnSave_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Dock = DockStyle.Fill;
            this.btnDelete.Location = new Point(517, 7);
            this.btnDelete.Margin = new Padding(10, 7, 10, 7);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new Size(150, 30);
            this.btnDelete.TabIndex = 2;
            this.btnDelete.Text = "Elimina";
            this.btnDelete.UseVisualStyleBackColor = true;
            this.btnDelete.Click += new EventHandler(this.btnDelete_Click);
            // 
            // btnModify
            // 
            this.btnModify.Dock = DockStyle.Fill;
            this.btnModify.Location = new Point(348, 7);
            this.btnModify.Margin = new Padding(10, 7, 10, 7);
            this.btnModify.Name = "btnModify";
            this.btnModify.Size = new Size(149, 30);
            this.btnModify.TabIndex = 3;
            this.btnModify.Text = "Modifica";
            this.btnModify.UseVisualStyleBackColor = true;
            this.btnModify.Click += new EventHandler(this.btnModify_Click);
            // 
            // txtDescrizione
            // 
            this.txtDescrizione.Dock = DockStyle.Fill;
            this.txtDescrizione.Location = new Point(207, 3);
            this.txtDescrizione.Multiline = true;
            this.txtDescrizione.Name = "txtDescrizione";
            this.txtDescrizione.Size = new Size(473, 42);
            this.txtDescrizione.TabIndex = 1;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new Point(3, 5);
            this.label3.Margin = new Padding(3, 5, 3, 0);
            this.label3.Name = "label3";
            this.label3.Size = new Size(62, 13);
            this.label3.TabIndex = 7;
            this.label3.Text = "Descrizione";
            // 
            // grpElenco
            // 
            this.tableLayoutPanel2.SetColumnSpan(this.grpElenco, 2);
            this.grpElenco.Controls.Add(this.tableLayoutPanel4);
            this.grpElenco.Dock = DockStyle.Fill;
            this.grpElenco.Location = new Point(3, 51);
            this.grpElenco.Name = "grpElenco";
            this.grpElenco.Size = new Size(677, 220);
            this.grpElenco.TabIndex = 8;
            this.grpElenco.TabStop = false;
            this.grpElenco.Text = "Elenco funzionalità disponibili";
            // 
            // tableLayoutPanel4
            // 
            this.tableLayoutPanel4.ColumnCount = 2;
            this.tableLayoutPanel4.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.tableLayoutPanel4.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.tableLayoutPanel4.Controls.Add(this.grdFeatures, 0, 0);
            this.tableLayoutPanel4.Controls.Add(this.cmdAddFeature, 0, 1);
            this.tableLayoutPanel4.Controls.Add(this.cmdRemoveFeature, 1, 1);
            this.tableLayoutPanel4.Dock = DockStyle.Fill;
            this.tableLayoutPanel4.Location = new Point(3, 16);
            this.tableLayoutPanel4.Name = "tableLayoutPanel4";
            this.tableLayoutPanel4.RowCount = 2;
            this.tableLayoutPanel4.RowStyles.Add(new RowStyle(SizeType.Percent, 80F));
            this.tableLayoutPanel4.RowStyles.Add(new RowStyle(SizeType.Percent, 20F));
            this.tableLayoutPanel4.Size = new Size(671, 201);
            this.tableLayoutPanel4.TabIndex = 0;
            // 
            // grdFeatures
            // 
            this.grdFeatures.AllowUserToAddRows = false;
            this.grdFeatures.AllowUserToDeleteRows = false;
            this.grdFeatures.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.tableLayoutPanel4.SetColumnSpan(this.grdFeatures, 2);
            this.grdFeatures.Dock = DockStyle.Fill;
            this.grdFeatures.Location = new Point(3, 3);
            this.grdFeatures.Name = "grdFeatures";
            this.grdFeatures.ReadOnly = true;
            this.grdFeatures.Size = new Size(665, 154);
            this.grdFeatures.TabIndex = 0;
            // 
            // cmdAddFeature
            // 
            this.cmdAddFeature.Anchor = AnchorStyles.Top | AnchorStyles.Bottom;
            this.cmdAddFeature.Location = new Point(77, 165);
            this.cmdAddFeature.Margin = new Padding(3, 5, 3, 5);
            this.cmdAddFeature.Name = "cmdAddFeature";
            this.cmdAddFeature.Size = new Size(180, 31);
            this.cmdAddFeature.TabIndex = 1;
            this.cmdAddFeature.Text = "Aggiungi Funzionalità";
            this.cmdAddFeature.UseVisualStyleBackColor = true;
            this.cmdAddFeature.Click += new EventHandler(this.cmdAddFeature_Click);
            // 
            // cmdRemoveFeature
            // 
            this.cmdRemoveFeature.Anchor = AnchorStyles.Top | AnchorStyles.Bottom;
            this.cmdRemoveFeature.Location = new Point(413, 165);
            this.cmdRemoveFeature.Margin = new Padding(3, 5, 3, 5);
            this.cmdRemoveFeature.Name = "cmdRemoveFeature";
            this.cmdRemoveFeature.Size = new Size(180, 31);
            this.cmdRemoveFeature.TabIndex = 2;
            this.cmdRemoveFeature.Text = "Rimuovi funzionalità selezionata";
            this.cmdRemoveFeature.UseVisualStyleBackColor = true;
            this.cmdRemoveFeature.Click += new EventHandler(this.cmdRemoveFeature_Click);
            // 
            // GruppiFunzionaliView
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(689, 551);
            this.Controls.Add(this.tableLayoutPanel1);
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "GruppiFunzionaliView";
            this.ShowIcon = false;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Gruppi funzionali";
            this.tableLayoutPanel1.ResumeLayout(false);
            ((ISupportInitialize)this.grdGroups).EndInit();
            this.tableLayoutPanel2.ResumeLayout(false);
            this.tableLayoutPanel2.PerformLayout();
            this.tableLayoutPanel3.ResumeLayout(false);
            this.grpElenco.ResumeLayout(false);
            this.tableLayoutPanel4.ResumeLayout(false);
            ((ISupportInitialize)this.grdFeatures).EndInit();
            this.ResumeLayout(false);
        }
    }
}
