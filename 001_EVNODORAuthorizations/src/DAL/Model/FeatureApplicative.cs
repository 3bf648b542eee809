namespace EVNODOR.Authorizations.DAL.Model
{
    using System;
    using System.ComponentModel;
    using System.Data.Objects.DataClasses;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;

    /// <summary>
    /// A feature of an application module, identified by its permission key (CodiceFeature).
    /// </summary>
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    [EdmEntityTypeAttribute(NamespaceName="EVNODOR.Authorizations.DAL.Model", Name="FeatureApplicative")]
    public class FeatureApplicative : EntityObject
    {
        private int _Id;
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public int Id
        {
            get
            {
                return this._Id;
            }
            set
            {
                if (this._Id != value)
                {
                    this.ReportPropertyChanging("Id");
                    this._Id = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("Id");
                }
            }
        }
        private int _FK_Modulo;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public int FK_Modulo
        {
            get
            {
                return this._FK_Modulo;
            }
            set
            {
                this.ReportPropertyChanging("FK_Modulo");
                this._FK_Modulo = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("FK_Modulo");
            }
        }
        private string _Descrizione;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public string Descrizione
        {
            get
            {
                return this._Descrizione;
            }
            set
            {
                this.ReportPropertyChanging("Descrizione");
                this._Descrizione = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("Descrizione");
            }
        }
        private string _CodiceFeature;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public string CodiceFeature
        {
            get
            {
                return this._CodiceFeature;
            }
            set
            {
                // Grants are matched on this exact text (see FeaturesApplicative).
                this.ReportPropertyChanging("CodiceFeature");
                this._CodiceFeature = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("CodiceFeature");
            }
        }
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FeatureApplicative_ModuliApplicativi", "ModuliApplicativi")]
        public ModuliApplicativi ModuliApplicativi
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<ModuliApplicativi>("EVNODOR.Authorizations.DAL.Model.FK_FeatureApplicative_ModuliApplicativi", "ModuliApplicativi").Value;
            }
            set
            {
                ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<ModuliApplicativi>("EVNODOR.Authorizations.DAL.Model.FK_FeatureApplicative_ModuliApplicativi", "ModuliApplicativi").Value = value;
            }
        }
        [BrowsableAttribute(false)]
        [DataMemberAttribute()]
        public EntityReference<ModuliApplicativi> ModuliApplicativiReference
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<ModuliApplicativi>("EVNODOR.Authorizations.DAL.Model.FK_FeatureApplicative_ModuliApplicativi", "ModuliApplicativi");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedReference<ModuliApplicativi>("EVNODOR.Authorizations.DAL.Model.FK_FeatureApplicative_ModuliApplicativi", "ModuliApplicativi", value);
                }
            }
        }
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FunzionalitaGruppiFunzionali")]
        public EntityCollection<FunzionalitaGruppiFunzionali> FunzionalitaGruppiFunzionali
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedCollection<FunzionalitaGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FunzionalitaGruppiFunzionali");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedCollection<FunzionalitaGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FunzionalitaGruppiFunzionali", value);
                }
            }
        }
    }
}
