/*
 * Entity Framework entity for a user profile row keyed by Id. It holds a Guid RefUserId, name
 * fields, a creation date and an email. It links to one aspnet_Users record and to many
 * UtentiGruppiFunzionali rows. Every scalar setter reports the change to the ObjectContext tracker
 * before and after writing its field. String setters pass false to SetValidValue, which marks the
 * column as non-nullable and raises a ConstraintException on null. Navigation properties hold no
 * state and resolve through the RelationshipManager by relationship and role name.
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
    [EdmEntityTypeAttribute(NamespaceName="EVNODOR.Authorizations.DAL.Model", Name="users_Data")]
    public class users_Data : EntityObject
    {
        /// <summary>
        /// Assigns every non-nullable property through its setter, so the same null checks apply.
        /// For example, Createusers_Data(1, g, "u1", null, ...) throws at the Surname assignment,
        /// after Id, RefUserId and UserName are already set on an object that is never returned.
        /// </summary>
        public static users_Data Createusers_Data(int id, System.Guid refUserId, string userName, string surname, string name, string displayName, System.DateTime createDate, string email)
        {
            users_Data users_Data = new users_Data();
            users_Data.Id = id;
            users_Data.RefUserId = refUserId;
            users_Data.UserName = userName;
            users_Data.Surname = surname;
            users_Data.Name = name;
            users_Data.DisplayName = displayName;
            users_Data.CreateDate = createDate;
            users_Data.Email = email;
            return users_Data;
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
                // Equality guard: setting the current key again raises no change events; only a
                // different value is reported as a key change.
                if (this._Id != value)
                {
                    this.ReportPropertyChanging("Id");
                    this._Id = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("Id");
                }
            }
        }
        /// <summary>
        /// Kept as a plain scalar. No code in this class ties it to the aspnet_Users navigation
        /// property below.
        /// </summary>
        private global::System.Guid _RefUserId;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Guid RefUserId
        {
            get
            {
                return this._RefUserId;
            }
            set
            {
                // Without an equality guard, each assignment is reported, even an unchanged Guid.
                this.ReportPropertyChanging("RefUserId");
                this._RefUserId = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("RefUserId");
            }
        }
        private string _UserName;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public string UserName
        {
            get
            {
                return this._UserName;
            }
            set
            {
                this.ReportPropertyChanging("UserName");
                // false marks the column as non-nullable. A null value throws after
                // ReportPropertyChanging has run but before the field is written, so the old value
                // stays. An empty string passes.
                this._UserName = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("UserName");
            }
        }
        private string _Surname;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public string Surname
        {
            get
            {
                return this._Surname;
            }
            set
            {
                this.ReportPropertyChanging("Surname");
                // Same non-null rule as UserName: null throws, and empty is accepted.
                this._Surname = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("Surname");
            }
        }
        private string _Name;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public string Name
        {
            get
            {
                return this._Name;
            }
            set
            {
                this.ReportPropertyChanging("Name");
                // Same non-null rule as UserName.
                this._Name = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("Name");
            }
        }
        private string _DisplayName;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public string DisplayName
        {
            get
            {
                return this._DisplayName;
            }
            set
            {
                this.ReportPropertyChanging("DisplayName");
                // Same non-null rule as UserName.
                this._DisplayName = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("DisplayName");
            }
        }
        private global::System.DateTime _CreateDate;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.DateTime CreateDate
        {
            get
            {
                return this._CreateDate;
            }
            set
            {
                this.ReportPropertyChanging("CreateDate");
                // The DateTime overload of SetValidValue does no null check, since the type is a
                // value type.
                this._CreateDate = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("CreateDate");
            }
        }
        private string _Email;
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public string Email
        {
            get
            {
                return this._Email;
            }
            set
            {
                this.ReportPropertyChanging("Email");
                // Same non-null rule as UserName. No format check is made on the address.
                this._Email = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("Email");
            }
        }
        /// <summary>
        /// Value of the FK_users_Data_aspnet_Users reference. This is null until the related
        /// membership user is set or loaded.
        /// </summary>
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_users_Data_aspnet_Users", "aspnet_Users")]
        public aspnet_Users aspnet_Users
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<aspnet_Users>("EVNODOR.Authorizations.DAL.Model.FK_users_Data_aspnet_Users", "aspnet_Users").Value;
            }
            set
            {
                ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<aspnet_Users>("EVNODOR.Authorizations.DAL.Model.FK_users_Data_aspnet_Users", "aspnet_Users").Value = value;
            }
        }
        /// <summary>
        /// Raw EntityReference for loading or inspecting the aspnet_Users end. Assigning null is
        /// ignored.
        /// </summary>
        [BrowsableAttribute(false)]
        [DataMemberAttribute()]
        public EntityReference<aspnet_Users> aspnet_UsersReference
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<aspnet_Users>("EVNODOR.Authorizations.DAL.Model.FK_users_Data_aspnet_Users", "aspnet_Users");
            }
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedReference<aspnet_Users>("EVNODOR.Authorizations.DAL.Model.FK_users_Data_aspnet_Users", "aspnet_Users", value);
                }
            }
        }
        /// <summary>
        /// Many side of the association whose single side is UtentiGruppiFunzionali.users_Data. The
        /// getter returns the manager's collection for that role even when nothing is loaded, so
        /// callers iterate an empty collection rather than null.
        /// </summary>
        [XmlIgnoreAttribute()]
        [SoapIgnoreAttribute()]
        [DataMemberAttribute()]
        [EdmRelationshipNavigationPropertyAttribute("EVNODOR.Authorizations.DAL.Model", "FK_UtentiGruppiFunzionali_users_Data", "UtentiGruppiFunzionali")]
        public EntityCollection<UtentiGruppiFunzionali> UtentiGruppiFunzionali
        {
            get
            {
                return ((IEntityWithRelationships)this).RelationshipManager.GetRelatedCollection<UtentiGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_users_Data", "UtentiGruppiFunzionali");
            }
            // Only a non-null collection is passed to InitializeRelatedCollection; assigning null
            // keeps the existing one.
            set
            {
                if ((value != null))
                {
                    ((IEntityWithRelationships)this).RelationshipManager.InitializeRelatedCollection<UtentiGruppiFunzionali>("EVNODOR.Authorizations.DAL.Model.FK_UtentiGruppiFunzionali_users_Data", "UtentiGruppiFunzionali", value);
                }
            }
        }
    }
}
