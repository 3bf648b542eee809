namespace EVNODOR.Authorizations.DAL.Model
{
    using System;
    using System.ComponentModel;
    using System.Data.Objects.DataClasses;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;

    /// <summary>
    /// A functional group: the unit to which features are granted and users are assigned.
    /// </summary>
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    [EdmEntityTypeAttribute(NamespaceName="EVNODOR.Authorizations.DAL.Model", Name="GruppiFunzionali")]
    public class GruppiFunzionali : EntityObject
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
                // 0 until the insert reads back the identity value.
                if (this._Id != value)
                {
                    this.ReportPropertyChanging("Id");
                    this._Id = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("Id");
                }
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
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "FunzionalitaGruppiFunzionali")]
        public EntityCollection<FunzionalitaGruppiFunzionali> FunzionalitaGruppiFunzionali
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedCollection<FunzionalitaGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "FunzionalitaGruppiFunzionali");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedCollection<FunzionalitaGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_FunzionalitaGruppiFunzionali_GruppiFunzionali", "FunzionalitaGruppiFunzionali", value);
                }
            }
        }
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_UtentiGruppiFunzionali_GruppiFunzionali", "UtentiGruppiFunzionali")]
        public EntityCollection<UtentiGruppiFunzionali> UtentiGruppiFunzionali
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedCollection<UtentiGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_GruppiFunzionali", "UtentiGruppiFunzionali");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedCollection<UtentiGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_GruppiFunzionali", "UtentiGruppiFunzionali", value);
                }
            }
        }
    }
}
