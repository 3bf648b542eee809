namespace EVNODOR.Authorizations.DAL.Model
{
    using System;
    using System.ComponentModel;
    using System.Data.Objects.DataClasses;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;

    /// <summary>
    /// Join entity that grants one feature to one functional group, with its own surrogate key.
    /// </summary>
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    [EdmEntityTypeAttribute(NamespaceName="EVNODOR.Authorizations.DAL.Model", Name="FunzionalitaGruppiFunzionali")]
    public class FunzionalitaGruppiFunzionali : EntityObject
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
        private int _FK_Funzionalità;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public int FK_Funzionalità
        {
            get
            {
                return this._FK_Funzionalità;
            }
            set
            {
                this.ReportPropertyChanging("FK_Funzionalità");
                this._FK_Funzionalità = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("FK_Funzionalità");
            }
        }
        private int _FK_Gruppo;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public int FK_Gruppo
        {
            get
            {
                return this._FK_Gruppo;
            }
            set
            {
                this.ReportPropertyChanging("FK_Gruppo");
                this._FK_Gruppo = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("FK_Gruppo");
            }
        }
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FeatureApplicative")]
        public FeatureApplicative FeatureApplicative
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<FeatureApplicative>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FeatureApplicative").Value;
            }
            set
            {
                ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<FeatureApplicative>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FeatureApplicative").Value = value;
            }
        }
        [BrowsableAttribute(false)]
        [DataMemberAttribute()]
        public EntityReference<FeatureApplicative> FeatureApplicativeReference
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<FeatureApplicative>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FeatureApplicative");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedReference<FeatureApplicative>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_FeatureApplicative", "FeatureApplicative", value);
                }
            }
        }
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali")]
        public GruppiFunzionali GruppiFunzionali
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali").Value;
            }
            set
            {
                ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali").Value = value;
            }
        }
        [BrowsableAttribute(false)]
        [DataMemberAttribute()]
        public EntityReference<GruppiFunzionali> GruppiFunzionaliReference
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali", value);
                }
            }
        }
    }
}
