using System.Collections.Generic;
using System.Configuration;
using System.Data.SqlClient;
using EVNODOR.Authorizations;
using EVNODOR.Authorizations.DAL;
using EVNODOR.Authorizations.DAL.Model;
using EVNODOR.Authorizations.DAL.Repository;

// Every test shares the one PMSecurity database, so none runs in parallel with another.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// The tests' database: Prepara points AuthorizationGlobals at PMSecurity (the connection string that the
/// membership stand-in uses too) and inserts the rows the tests share; Esegui and Leggi run parameterised SQL
/// (@p0, @p1, … take the values in order).
/// </summary>
static class Db
{
    static string ConnString
    {
        get { return ConfigurationManager.ConnectionStrings["PMSecurity"].ConnectionString; }
    }

    /// <summary>
    /// Empties PMSecurity and inserts module 101 with features 201 Alfa (the shift leaders' key), 202 Beta and
    /// 203 Gamma, module 102 with feature 204 Delta, group 301 Capiturno holding Alfa and group 302 Ufficio.
    /// </summary>
    public static void Prepara()
    {
        EntityFrameworkResources.Resolver.Register();
        var cs = new SqlConnectionStringBuilder(ConnString);
        AuthorizationGlobals.Instance.ServerName = cs.DataSource;
        AuthorizationGlobals.Instance.Catalog = cs.InitialCatalog;
        AuthorizationGlobals.Instance.User = cs.UserID;
        AuthorizationGlobals.Instance.Password = cs.Password;
        foreach (string tabella in new[] { "UtentiGruppiFunzionali", "FunzionalitaGruppiFunzionali", "GruppiFunzionali", "FeatureApplicative",
            "ModuliApplicativi", "users_Data", "aspnet_Membership", "aspnet_Users" })
            Esegui("delete from dbo." + tabella);
        Esegui("insert into dbo.ModuliApplicativi (Id, Descrizione) values (101, @p0), (102, @p1)", "Capiturno", "Report");
        Esegui("insert into dbo.FeatureApplicative (Id, FK_Modulo, Descrizione, CodiceFeature) values (201, 101, @p0, @p1), " +
            "(203, 101, @p2, @p3), (202, 101, @p4, @p5), (204, 102, @p6, @p7)",
            "Alfa", FeaturesApplicative.PMDI_InserimentoCapiturno, "Gamma", FeaturesApplicative.PMDI_RettificaDati,
            "Beta", FeaturesApplicative.PMDM_InserimentoCernita, "Delta", FeaturesApplicative.PMDM_ReportGlobale);
        Esegui("insert into dbo.GruppiFunzionali (Id, Descrizione) values (301, @p0), (302, @p1)", "Capiturno", "Ufficio");
        Esegui("insert into dbo.FunzionalitaGruppiFunzionali (FK_Funzionalità, FK_Gruppo) values (201, 301)");
    }

    /// <summary>
    /// Creates the account through UsersRepository.CreateUser (password "segreta") and puts it in the group.
    /// </summary>
    public static void Utente(SecurityDataModel db, string username, string displayName, int gruppo)
    {
        new UsersRepository().CreateUser(db, new UserData { Username = username, Password = "segreta", DisplayName = displayName,
            Surname = "", Name = "", Email = username + "@pm.it" });
        Esegui("insert into dbo.UtentiGruppiFunzionali (FK_Utente, FK_Gruppo) select Id, @p1 from dbo.users_Data where UserName = @p0", username, gruppo);
    }

    public static void Esegui(string sql, params object[] valori)
    {
        using (var cn = new SqlConnection(ConnString))
        using (SqlCommand cmd = Comando(cn, sql, valori))
        {
            cn.Open();
            cmd.ExecuteNonQuery();
        }
    }

    /// <summary>
    /// The first column of the rows the query returns.
    /// </summary>
    public static List<object> Leggi(string sql, params object[] valori)
    {
        var colonna = new List<object>();
        using (var cn = new SqlConnection(ConnString))
        using (SqlCommand cmd = Comando(cn, sql, valori))
        {
            cn.Open();
            using (SqlDataReader reader = cmd.ExecuteReader())
                while (reader.Read())
                    colonna.Add(reader.GetValue(0));
        }
        return colonna;
    }

    static SqlCommand Comando(SqlConnection cn, string sql, object[] valori)
    {
        var cmd = new SqlCommand(sql, cn);
        for (int i = 0; i < valori.Length; i++)
            cmd.Parameters.AddWithValue("@p" + i, valori[i]);
        return cmd;
    }
}
