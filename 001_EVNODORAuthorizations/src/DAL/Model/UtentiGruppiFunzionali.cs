/*
 * Entity Framework entity for one row that links a user record (users_Data) to a functional group
 * (GruppiFunzionali). It holds the key Id and the two foreign-key integers FK_Utente and
 * FK_Gruppo, plus navigation properties for both ends. Scalar setters wrap each assignment in
 * ReportPropertyChanging and ReportPropertyChanged, so the ObjectContext change tracker sees the
 * old value before the write and the new value after it. Navigation properties keep no state of
 * their own: each call asks the RelationshipManager for the end named by a qualified relationship
 * name and a role name, and those strings must match the model's associations. The users_Data end
 * is the same association that users_Data.UtentiGruppiFunzionali exposes as a collection.
 */
namespace EVNODOR.Authorizations.DAL.Model
{
    using System;
    using System.ComponentModel;
    using System.Data.Objects.DataClasses;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;
    
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    [EdmEntityTypeAttribute(NamespaceName="EVNODOR.Authorizations.DAL.Model", Name="UtentiGruppiFunzionali")]
    public class UtentiGruppiFunzionali : EntityObject
    {
        /// <summary>
        /// Sets only the three non-nullable scalars and attaches no related entity, so this method
        /// itself leaves both navigation properties unset.
        /// </summary>
        public static UtentiGruppiFunzionali CreateUtentiGruppiFunzionali(int id, int fK_Utente, int fK_Gruppo)
        {
            UtentiGruppiFunzionali utentiGruppiFunzionali = new UtentiGruppiFunzionali();
            utentiGruppiFunzionali.Id = id;
            utentiGruppiFunzionali.FK_Utente = fK_Utente;
            utentiGruppiFunzionali.FK_Gruppo = fK_Gruppo;
            return utentiGruppiFunzionali;
        }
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
                // The equality guard means re-assigning the current key raises no change events.
                // Only a different value is reported as a change to the entity key.
                if (this._Id != value)
                {
                    // Changing must come before the field write and Changed after it, so the
                    // tracker can capture the original value in between.
                    this.ReportPropertyChanging("Id");
                    this._Id = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("Id");
                }
            }
        }
        private int _FK_Utente;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public int FK_Utente
        {
            get
            {
                return this._FK_Utente;
            }
            set
            {
                // Unlike Id, there is no equality guard here, so every assignment, even of the
                // same number, goes through both change notifications.
                this.ReportPropertyChanging("FK_Utente");
                this._FK_Utente = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("FK_Utente");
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
        /// <summary>
        /// Returns the Value of the related reference. This is null when no group has been set or
        /// loaded; assigning it sets that end of the FK_UtentiGruppiFunzionali_GruppiFunzionali
        /// relationship.
        /// </summary>
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_UtentiGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali")]
        public GruppiFunzionali GruppiFunzionali
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali").Value;
            }
            set
            {
                ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali").Value = value;
            }
        }
        /// <summary>
        /// Exposes the EntityReference itself, for example for Load or IsLoaded. Assigning null is
        /// ignored and leaves the current reference in place.
        /// </summary>
        [BrowsableAttribute(false)]
        [DataMemberAttribute()]
        public EntityReference<GruppiFunzionali> GruppiFunzionaliReference
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedReference<GruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_GruppiFunzionali", "GruppiFunzionali", value);
                }
            }
        }
        /// <summary>
        /// Same pattern as GruppiFunzionali, over the association whose many side is
        /// users_Data.UtentiGruppiFunzionali. The relationship name and role strings must stay
        /// identical in both classes.
        /// </summary>
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_UtentiGruppiFunzionali_users_Data", "users_Data")]
        public users_Data users_Data
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<users_Data>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_users_Data", "users_Data").Value;
            }
            set
            {
                ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<users_Data>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_users_Data", "users_Data").Value = value;
            }
        }
        /// <summary>
        /// A non-null value is handed to InitializeRelatedReference; null does nothing.
        /// </summary>
        [BrowsableAttribute(false)]
        [DataMemberAttribute()]
        public EntityReference<users_Data> users_DataReference
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<users_Data>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_users_Data", "users_Data");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedReference<users_Data>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_users_Data", "users_Data", value);
                }
            }
        }
    }
}
