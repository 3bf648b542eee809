/*
 * Each test drives a GruppiFunzionaliView through Schermata. It calls the view's handlers
 * directly, answers message boxes from Risposte and runs a step on the AddFeatures dialog. It
 * checks the grids and recorded messages inside the using block and the database rows after it.
 * xUnit makes a new instance for each test, so the constructor runs Db.Prepara before each one and
 * every test starts from the rows it inserts.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using EVNODOR.Authorizations.DAL.Model;
using Xunit;

public class GruppiFunzionaliViewTests
{
    /// <summary>
    /// Header of the grdFeatures column that holds each feature's description, as Colonna and
    /// Seleziona look it up.
    /// </summary>
    const string Funzionalita = "Descrizione funzionalità";

    public GruppiFunzionaliViewTests()
    {
        // Mono opens the X display when WinForms first starts; done after the database work (EF, SqlClient,
        // System.Web), that sometimes fails with "Could not open display", so WinForms starts first.
        Application.DoEvents();
        Db.Prepara();
    }

    [Fact]
    public void NewThenSaveInsertsTheGroupAndListsIt()
    {
        using (var schermata = new Schermata())
        {
            schermata.Clic("btnNew_Click");
            schermata.Descrizione = "Manutenzione";
            schermata.Clic("btnSave_Click");

            // An empty Messaggi shows that the save opened no message box.
            Assert.Empty(schermata.Messaggi);
            // The grid is expected in alphabetical order, with the new group between the two that
            // Prepara inserted.
            Assert.Equal(new object[] { "Capiturno", "Manutenzione", "Ufficio" }, schermata.Colonna("grdGroups", "Descrizione"));
        }
        Assert.Equal(new object[] { "Capiturno", "Manutenzione", "Ufficio" }, Db.Leggi("select Descrizione from dbo.GruppiFunzionali order by Descrizione"));
    }

    [Fact]
    public void ClickingARowShowsTheGroupAndModifySavesIt()
    {
        using (var schermata = new Schermata())
        {
            schermata.Gruppo("Capiturno");
            Assert.Equal("Capiturno", schermata.Descrizione);
            // Prepara links only feature 201 Alfa to group 301.
            Assert.Equal(new object[] { "Alfa" }, schermata.Colonna("grdFeatures", Funzionalita));

            schermata.Descrizione = "Capiturno notte";
            schermata.Clic("btnModify_Click");
            Assert.Empty(schermata.Messaggi);
        }
        // Id 301 is the clicked row, so the modify must update that row rather than add one.
        Assert.Equal(new object[] { "Capiturno notte" }, Db.Leggi("select Descrizione from dbo.GruppiFunzionali where Id = 301"));
    }

    [Fact]
    public void AddFeaturesAddsTheCheckedFeaturesOfTheModule()
    {
        using (var schermata = new Schermata())
        {
            schermata.Gruppo("Capiturno");
            // Set before the click: a timer finds the dialog once the handler shows it, runs
            // Aggiungi and closes the dialog, which lets the click return.
            schermata.Dialogo = dialogo => Aggiungi(dialogo, "Gamma");
            schermata.Clic("cmdAddFeature_Click");

            Assert.Empty(schermata.Messaggi);
            Assert.Equal(new object[] { "Alfa", "Gamma" }, schermata.Colonna("grdFeatures", Funzionalita));
        }
        // 201 Alfa stays and 203 Gamma joins it.
        Assert.Equal(new object[] { 201, 203 }, Db.Leggi("select FK_Funzionalità from dbo.FunzionalitaGruppiFunzionali where FK_Gruppo = 301 order by 1"));
    }

    [Fact]
    public void AddFeaturesRefusesAGroupNotSavedYet()
    {
        using (var schermata = new Schermata())
        {
            schermata.Clic("btnNew_Click");
            schermata.Dialogo = dialogo => Aggiungi(dialogo, "Beta");
            schermata.Clic("cmdAddFeature_Click");

            // The group made by btnNew has not been saved, so the handler warns, and the check
            // below shows that no link was added.
            Assert.Equal(new[] { "Attenzione|Salvare il gruppo funzionale prima di aggiungere le funzionalità." }, schermata.Messaggi);
        }
        Assert.Equal(new object[] { 201 }, Db.Leggi("select FK_Funzionalità from dbo.FunzionalitaGruppiFunzionali"));
    }

    [Fact]
    public void RemoveFeatureTakesTheSelectedFeatureOutOfTheGroup()
    {
        // Beta is linked to both groups, so removing it from 301 must leave the 302 link, which
        // the final check finds as 202.
        Db.Esegui("insert into dbo.FunzionalitaGruppiFunzionali (FK_Funzionalità, FK_Gruppo) values (202, 301), (202, 302)");
        using (var schermata = new Schermata())
        {
            schermata.Gruppo("Capiturno");
            schermata.Seleziona("grdFeatures", Funzionalita, "Beta");
            schermata.Risposte.Enqueue(DialogResult.Yes);
            schermata.Clic("cmdRemoveFeature_Click");

            Assert.Equal(new object[] { "Alfa" }, schermata.Colonna("grdFeatures", Funzionalita));
        }
        Assert.Equal(new object[] { 201, 202 }, Db.Leggi("select FK_Funzionalità from dbo.FunzionalitaGruppiFunzionali order by 1"));
    }

    [Fact]
    public void DeleteRemovesTheGroupOnceConfirmed()
    {
        using (var schermata = new Schermata())
        {
            schermata.Gruppo("Ufficio");
            schermata.Risposte.Enqueue(DialogResult.Yes);
            schermata.Clic("btnDelete_Click");

            // The confirmation is the only message box, and the queued Yes answers it.
            Assert.Equal(new[] { "Conferma|Eliminare il gruppo funzionale selezionato?" }, schermata.Messaggi);
            Assert.Equal(new object[] { "Capiturno" }, schermata.Colonna("grdGroups", "Descrizione"));
        }
        Assert.Equal(new object[] { "Capiturno" }, Db.Leggi("select Descrizione from dbo.GruppiFunzionali"));
    }

    /// <summary>
    /// Checks the feature in the dialog's list (the first module's features not in the group yet) and adds it.
    /// </summary>
    static void Aggiungi(Form dialogo, string descrizione)
    {
        CheckedListBox lista = Schermata.Campo<CheckedListBox>(dialogo, "lstFeatures");
        lista.SetItemChecked(lista.Items.Cast<FeatureApplicative>().ToList().FindIndex(f => f.Descrizione == descrizione), true);
        Schermata.Invoca(dialogo, "btnAdd_Click", EventArgs.Empty);
    }
}
