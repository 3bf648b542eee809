/*
 * Holds per-AppDomain authorization state: the database connection settings, the connection-string
 * builders derived from them, and the feature codes granted to the currently loaded user. Callers
 * set ServerName, Catalog, User and Password, then obtain contexts through
 * GetNewSecurityDataContext, whose entity connection string wraps the SQL builder's string.
 * LoadFeaturesByUsername resolves a user to its id and hands off to LoadFeaturesByUserId, which
 * refills UserFeaturesList from the user's functional groups. Because the instance is shared, the
 * feature list always reflects whichever load ran last.
 */
namespace EVNODOR.Authorizations.DAL
{
	#region Using directives

	using System;
	using System.Collections.Generic;
	using System.Data.SqlClient;
	using System.Data.EntityClient;
	using System.Linq;
    using EVNODOR.Authorizations.DAL.Model;

	#endregion


	public sealed class AuthorizationGlobals
	{
		#region AuthorizationGlobals Singleton
		//our singleton instance reference is a static, which means one per AppDomain
		private static readonly AuthorizationGlobals instance = new AuthorizationGlobals();

		//our privat constructor prevents the C# Compiler from adding a public parameterless constructor
		private AuthorizationGlobals()
		{
		}

		//the static property that exposes our singleton instance
		public static AuthorizationGlobals Instance
		{
			get
			{
				return instance;
			}
		}

		#endregion

		#region Private fields

        private string _serverName;
        private string _catalog;
        private string _user;
        private string _password;

        /// <summary>
        /// Keyed by feature code. Every stored value is true, so a granted feature is present and
        /// an ungranted one is simply absent. Every caller of Instance shares this one dictionary.
        /// </summary>
        private IDictionary<String, bool> _userFeaturesList = new Dictionary<string, bool>();

        private SqlConnectionStringBuilder _sqlBuilder;
        private EntityConnectionStringBuilder _securityStringBuilder;
        
		#endregion

        #region Public Properties
        
        /// <summary>
        /// Gets or sets the database password.
        /// </summary>
        /// <value>The password.</value>
        public string Password
		{
			get { return _password; }
			set { _password = value; }
		}

        /// <summary>
        /// Gets or sets the user.
        /// </summary>
        /// <value>The user.</value>
        public string User
		{
			get { return _user; }
			set { _user = value; }
		}

        /// <summary>
        /// Gets or sets the database catalog.
        /// </summary>
        /// <value>The catalog.</value>
        public string Catalog
		{
			get { return _catalog; }
			set { _catalog = value; }
		}

        /// <summary>
        /// Gets or sets the name of the server.
        /// </summary>
        /// <value>The name of the server.</value>
        public string ServerName
		{
			get { return _serverName; }
			set { _serverName = value; }
		}

        /// <summary>
        /// Gets or sets the SQL connection string builder.
        /// </summary>
        /// <value>The SQL builder.</value>
        public SqlConnectionStringBuilder SqlBuilder
		{
			get
			{
				// Built once, on first access, from the four settings. Later changes to
				// ServerName, Catalog, User or Password do not reach this cached builder, so set
				// them before anything reads SqlBuilder or SecurityStringBuilder.
				if (_sqlBuilder == null)
				{
					_sqlBuilder = new SqlConnectionStringBuilder();
					_sqlBuilder.DataSource = _serverName;
					_sqlBuilder.InitialCatalog = _catalog;
					_sqlBuilder.IntegratedSecurity = false;
					_sqlBuilder.UserID = _user;
					_sqlBuilder.Password = _password;
					// Allows several open readers on one connection, which nested enumeration of
					// related entities, as in the loaders below, can need.
					_sqlBuilder.MultipleActiveResultSets = true;
				}
				return _sqlBuilder;
			}
		}

        public EntityConnectionStringBuilder SecurityStringBuilder
        {
            get
            {
                // Also cached on first access, embedding SqlBuilder's string as it is at that
                // moment, so it too ignores later setting changes.
                if (_securityStringBuilder == null)
                {
                    _securityStringBuilder = new EntityConnectionStringBuilder();
                    _securityStringBuilder.Provider = "System.Data.SqlClient";
                    _securityStringBuilder.ProviderConnectionString = SqlBuilder.ToString();
                    // Points Entity Framework at the security model's conceptual (csdl), storage
                    // (ssdl) and mapping (msl) resources embedded in the assembly.
                    _securityStringBuilder.Metadata = "res://*/DAL.Model.SecurityDataModel.csdl|\r\n\t\t\t\t\t\t\t\t\t\t\t\t\t\tres://*/DAL.Model.SecurityDataModel.ssdl|\r\n\t\t\t\t\t\t\t\t\t\t\t\t\t\tres://*/DAL.Model.SecurityDataModel.msl";
                }
                return _securityStringBuilder;
            }
        }

        public SecurityDataModel GetNewSecurityDataContext()
        {
            // Each call builds a new context that the caller owns, while the connection string is
            // reused.
            return new SecurityDataModel(SecurityStringBuilder.ToString());
        }
        #endregion

        #region Loader

        public IDictionary<String, bool> UserFeaturesList
        {
            get { return _userFeaturesList; }
        }

        /// <summary>
        /// Caricamento delle features dell'utente.
        /// </summary>
        public void LoadFeaturesByUsername(SecurityDataModel db, String username)
        {
            // An unknown username clears the current feature list.
            users_Data user = db.users_Data.FirstOrDefault(x => x.UserName == username);
            if (user != null)
            {
                Guid userId = user.RefUserId;
                LoadFeaturesByUserId(db, userId);
            }
            else
            {
                _userFeaturesList.Clear();
            }
        }

        public void LoadFeaturesByUserId(SecurityDataModel db, Guid refUserId)
        {
            // Cleared first so that features from a previously loaded user never linger. Example:
            // a user in group A (features X, Y) and group B (Y, Z) ends with X, Y and Z, each
            // once, because the indexer overwrites an existing key instead of adding a duplicate.
            _userFeaturesList.Clear();
            foreach (UtentiGruppiFunzionali ugf in db.UtentiGruppiFunzionali.Where(x => x.users_Data.RefUserId == refUserId))
            {
                foreach (FunzionalitaGruppiFunzionali fgf in ugf.GruppiFunzionali.FunzionalitaGruppiFunzionali)
                {
                    _userFeaturesList[fgf.FeatureApplicative.CodiceFeature] = true;
                }

            }
        }

        public IList<users_Data> GetPMDIUserList(SecurityDataModel db)
        {
            // Collects the users of every functional group that holds the feature with this code.
            // An unknown code yields an empty list.
            var featureconfpvn = db.FeatureApplicative.FirstOrDefault(x => x.CodiceFeature == "EVNODOR.PelroNia.InserimentoCapiturno");
            IList<users_Data> l = new List<users_Data>();
            if (featureconfpvn != null)
            {
                foreach (FunzionalitaGruppiFunzionali fgf in featureconfpvn.FunzionalitaGruppiFunzionali)
                {
                    foreach (UtentiGruppiFunzionali ugf in fgf.GruppiFunzionali.UtentiGruppiFunzionali)
                    {
                        // A user who belongs to several such groups is added once per group, so
                        // the list can hold duplicates.
                        l.Add(ugf.users_Data);
                    }
                }
            }
            // Sorted in memory by DisplayName after all the navigation has been walked.
            var res = l.OrderBy(x => x.DisplayName).ToList();
            return res;
        }

        #endregion
    }
}
