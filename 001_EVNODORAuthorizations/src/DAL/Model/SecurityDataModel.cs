using System.Data.Metadata.Edm;
using System.Data.Objects;
using System.Data.Objects.DataClasses;

[assembly: EdmSchemaAttribute()]
[assembly: EdmRelationshipAttribute("EVNODOR.Authorizations.DAL.Model", "FK_users_Data_aspnet_Users", "aspnet_Users", RelationshipMultiplicity.One, typeof(EVNODOR.Authorizations.DAL.Model.aspnet_Users), "users_Data", RelationshipMultiplicity.Many, typeof(EVNODOR.Authorizations.DAL.Model.users_Data), true)]
[assembly: EdmRelationshipAttribute("EVNODOR.Authorizations.DAL.Model", "FK_UtentiGruppiFunzionali_users_Data", "users_Data", RelationshipMultiplicity.One, typeof(EVNODOR.Authorizations.DAL.Model.users_Data), "UtentiGruppiFunzionali", RelationshipMultiplicity.Many, typeof(EVNODOR.Authorizations.DAL.Model.UtentiGruppiFunzionali), true)]
[assembly: EdmRelationshipAttribute("EVNODOR.Authorizations.DAL.Model", "FK_UtentiGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali", RelationshipMultiplicity.One, typeof(EVNODOR.Authorizations.DAL.Model.GruppiFunzionali), "UtentiGruppiFunzionali", RelationshipMultiplicity.Many, typeof(EVNODOR.Authorizations.DAL.Model.UtentiGruppiFunzionali), true)]
[assembly: EdmRelationshipAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali", RelationshipMultiplicity.One, typeof(EVNODOR.Authorizations.DAL.Model.GruppiFunzionali), "FunzionalitaGruppiFunzionali", RelationshipMultiplicity.Many, typeof(EVNODOR.Authorizations.DAL.Model.FunzionalitaGruppiFunzionali), true)]
[assembly: EdmRelationshipAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FeatureApplicative", RelationshipMultiplicity.One, typeof(EVNODOR.Authorizations.DAL.Model.FeatureApplicative), "FunzionalitaGruppiFunzionali", RelationshipMultiplicity.Many, typeof(EVNODOR.Authorizations.DAL.Model.FunzionalitaGruppiFunzionali), true)]
[assembly: EdmRelationshipAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FeatureApplicative_ModuliApplicativi", "ModuliApplicativi", RelationshipMultiplicity.One, typeof(EVNODOR.Authorizations.DAL.Model.ModuliApplicativi), "FeatureApplicative", RelationshipMultiplicity.Many, typeof(EVNODOR.Authorizations.DAL.Model.FeatureApplicative), true)]

namespace EVNODOR.Authorizations.DAL.Model
{
    /// <summary>
    /// The context over PMSecurity. Lazy loading is on: the feature loaders walk navigation
    /// properties that are never loaded explicitly.
    /// </summary>
    public class SecurityDataModel : ObjectContext
    {
        public SecurityDataModel(string connectionString) : base(connectionString, "SecurityDataModel")
        {
            this.ContextOptions.LazyLoadingEnabled = true;
        }
        public ObjectSet<users_Data> users_Data
        {
            get
            {
                if ((_users_Data == null))
                {
                    _users_Data = base.CreateObjectSet<users_Data>("users_Data");
                }
                return _users_Data;
            }
        }
        private ObjectSet<users_Data> _users_Data;
        public ObjectSet<UtentiGruppiFunzionali> UtentiGruppiFunzionali
        {
            get
            {
                if ((_UtentiGruppiFunzionali == null))
                {
                    _UtentiGruppiFunzionali = base.CreateObjectSet<UtentiGruppiFunzionali>("UtentiGruppiFunzionali");
                }
                return _UtentiGruppiFunzionali;
            }
        }
        private ObjectSet<UtentiGruppiFunzionali> _UtentiGruppiFunzionali;
        public ObjectSet<GruppiFunzionali> GruppiFunzionali
        {
            get
            {
                if ((_GruppiFunzionali == null))
                {
                    _GruppiFunzionali = base.CreateObjectSet<GruppiFunzionali>("GruppiFunzionali");
                }
                return _GruppiFunzionali;
            }
        }
        private ObjectSet<GruppiFunzionali> _GruppiFunzionali;
        public ObjectSet<FeatureApplicative> FeatureApplicative
        {
            get
            {
                if ((_FeatureApplicative == null))
                {
                    _FeatureApplicative = base.CreateObjectSet<FeatureApplicative>("FeatureApplicative");
                }
                return _FeatureApplicative;
            }
        }
        private ObjectSet<FeatureApplicative> _FeatureApplicative;
        public ObjectSet<FunzionalitaGruppiFunzionali> FunzionalitaGruppiFunzionali
        {
            get
            {
                if ((_FunzionalitaGruppiFunzionali == null))
                {
                    _FunzionalitaGruppiFunzionali = base.CreateObjectSet<FunzionalitaGruppiFunzionali>("FunzionalitaGruppiFunzionali");
                }
                return _FunzionalitaGruppiFunzionali;
            }
        }
        private ObjectSet<FunzionalitaGruppiFunzionali> _FunzionalitaGruppiFunzionali;
        public ObjectSet<ModuliApplicativi> ModuliApplicativi
        {
            get
            {
                if ((_ModuliApplicativi == null))
                {
                    _ModuliApplicativi = base.CreateObjectSet<ModuliApplicativi>("ModuliApplicativi");
                }
                return _ModuliApplicativi;
            }
        }
        private ObjectSet<ModuliApplicativi> _ModuliApplicativi;
        public ObjectSet<aspnet_Users> aspnet_Users
        {
            get
            {
                if ((_aspnet_Users == null))
                {
                    _aspnet_Users = base.CreateObjectSet<aspnet_Users>("aspnet_Users");
                }
                return _aspnet_Users;
            }
        }
        private ObjectSet<aspnet_Users> _aspnet_Users;
    }
}
