// Signs a user in through EVNODOR.Authorizations, prints the feature keys loaded for the user and opens the
// functional groups screen. With --crea the user is first created (UsersRepository.CreateUser).
//   Authorizations.Example.exe <utente> <password> [--crea <nome visualizzato>]
using System;
using System.Configuration;
using System.Data.SqlClient;
using System.Windows.Forms;
using EVNODOR.Authorizations.DAL;
using EVNODOR.Authorizations.DAL.Model;
using EVNODOR.Authorizations.DAL.Repository;
using EVNODOR.Authorizations.View;

static class Program
{
    /// <summary>
    /// Windows Forms needs a single-threaded apartment on the thread that calls Application.Run.
    /// </summary>
    [STAThread]
    static int Main(string[] args)
    {
        // Only two arguments, or four with "--crea" third, are accepted. For example, "u p --crea"
        // (three arguments) prints the usage and exits with 2.
        if (args.Length != 2 && !(args.Length == 4 && args[2] == "--crea"))
        {
            Console.WriteLine("Uso: Authorizations.Example.exe <utente> <password> [--crea <nome visualizzato>]");
            return 2;
        }
        EntityFrameworkResources.Resolver.Register();
        // The PMSecurity connection string is split into its parts and copied into
        // AuthorizationGlobals before any data context is built from them.
        var cs = new SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings["PMSecurity"].ConnectionString);
        AuthorizationGlobals.Instance.ServerName = cs.DataSource;
        AuthorizationGlobals.Instance.Catalog = cs.InitialCatalog;
        AuthorizationGlobals.Instance.User = cs.UserID;
        AuthorizationGlobals.Instance.Password = cs.Password;

        var utenti = new UsersRepository();
        if (args.Length == 4)
            using (SecurityDataModel db = AuthorizationGlobals.Instance.GetNewSecurityDataContext())
                utenti.CreateUser(db, new UserData { Username = args[0], Password = args[1], DisplayName = args[3], Surname = "", Name = "", Email = "" });
        // Wrong credentials end with exit code 1.
        if (!utenti.ValidateUser(args[0], args[1]))
        {
            Console.WriteLine("Utente o password errati.");
            return 1;
        }
        // UserFeaturesList is read only after ValidateUser has succeeded.
        Console.WriteLine("Feature caricate per " + args[0] + ": " + AuthorizationGlobals.Instance.UserFeaturesList.Count);
        foreach (string chiave in AuthorizationGlobals.Instance.UserFeaturesList.Keys)
            Console.WriteLine("  " + chiave);
        // Application.Run blocks until the window closes, and only then does Main return 0.
        Application.Run(new GruppiFunzionaliView());
        return 0;
    }
}
