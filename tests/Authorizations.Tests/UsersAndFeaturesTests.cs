/*
 * Tests sign-in, user creation and feature lookups against the rows Db.Prepara inserts, each test
 * with a new data context. The constructor seeds the features dictionary taken from
 * AuthorizationGlobals with PMDM_ReportGlobale, so the checks can tell whether a call replaced,
 * cleared or kept what was loaded.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using EVNODOR.Authorizations;
using EVNODOR.Authorizations.DAL;
using EVNODOR.Authorizations.DAL.Model;
using EVNODOR.Authorizations.DAL.Repository;
using Xunit;

public class UsersAndFeaturesTests
{
    readonly SecurityDataModel db;
    readonly IDictionary<string, bool> caricate = AuthorizationGlobals.Instance.UserFeaturesList;

    /// <summary>
    /// Each test starts with a feature left loaded by an earlier sign-in.
    /// </summary>
    public UsersAndFeaturesTests()
    {
        Db.Prepara();
        db = AuthorizationGlobals.Instance.GetNewSecurityDataContext();
        caricate.Clear();
        caricate[FeaturesApplicative.PMDM_ReportGlobale] = true;
    }

    [Fact]
    public void ValidateUserSignsInTheCreatedUserWithTheFeaturesOfItsGroups()
    {
        Db.Utente(db, "mrossi", "Rossi Mario", 301);
        // mrossi also joins group 302, which holds Alfa again plus Gamma, so the loaded keys must
        // come from both groups, appear once each and replace the seeded one.
        Db.Esegui("insert into dbo.FunzionalitaGruppiFunzionali (FK_Funzionalità, FK_Gruppo) values (203, 302), (201, 302)");
        Db.Esegui("insert into dbo.UtentiGruppiFunzionali (FK_Utente, FK_Gruppo) select Id, 302 from dbo.users_Data");

        Assert.True(new UsersRepository().ValidateUser("mrossi", "segreta"));

        Assert.Equal(new[] { FeaturesApplicative.PMDI_InserimentoCapiturno, FeaturesApplicative.PMDI_RettificaDati }, caricate.Keys.OrderBy(k => k));
    }

    [Fact]
    public void ValidateUserRefusesAWrongPasswordAndKeepsTheFeatures()
    {
        Db.Utente(db, "mrossi", "Rossi Mario", 301);

        Assert.False(new UsersRepository().ValidateUser("mrossi", "sbagliata"));

        Assert.Equal(new[] { FeaturesApplicative.PMDM_ReportGlobale }, caricate.Keys);
    }

    [Fact]
    public void CreateUserRefusesATakenUsername()
    {
        Db.Utente(db, "mrossi", "Rossi Mario", 301);

        // The second account reuses the username, so CreateUser throws and the check below finds
        // only the first display name.
        var e = Assert.Throws<Exception>(() => Db.Utente(db, "mrossi", "Rossi Marco", 302));

        Assert.Equal("Errore creazione nuovo utente: DuplicateUserName", e.Message);
        Assert.Equal(new object[] { "Rossi Mario" }, Db.Leggi("select DisplayName from dbo.users_Data"));
    }

    [Fact]
    public void LoadFeaturesByUsernameClearsTheListForAnUnknownUser()
    {
        // Prepara empties users_Data, so no user has this name.
        AuthorizationGlobals.Instance.LoadFeaturesByUsername(db, "nessuno");

        Assert.Empty(caricate);
    }

    [Fact]
    public void GetPMDIUserListListsTheUsersOfTheGroupsHoldingTheShiftLeadersKey()
    {
        Db.Utente(db, "vrossi", "Rossi Valeria", 301);
        Db.Utente(db, "lbianchi", "Bianchi Luca", 301);
        Db.Utente(db, "cverdi", "Verdi Carlo", 302);

        // Only group 301 holds Alfa, so cverdi is left out; the expected list is in display-name
        // order, not creation order.
        var utenti = AuthorizationGlobals.Instance.GetPMDIUserList(AuthorizationGlobals.Instance.GetNewSecurityDataContext());

        Assert.Equal(new[] { "Bianchi Luca", "Rossi Valeria" }, utenti.Select(u => u.DisplayName));
    }

    [Fact]
    public void GetFeatureByIdModuloAndGroupLeavesOutTheFeaturesTheGroupHas()
    {
        // Group 301 already has 201 Alfa, which leaves Beta and Gamma of module 101.
        var funzionalita = new AddFeatureRepository().GetFeatureByIdModuloAndGroup(db, 101, 301);

        Assert.Equal(new[] { "Beta", "Gamma" }, funzionalita.Select(f => f.Descrizione));
    }
}
