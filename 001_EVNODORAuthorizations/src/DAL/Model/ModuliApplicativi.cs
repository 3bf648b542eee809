namespace EVNODOR.Authorizations.DAL.Model
{
    using System;
    using System.Data.Objects.DataClasses;
    using System.Runtime.Serialization;

    /// <summary>
    /// An application module; features are grouped by module.
    /// </summary>
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    [EdmEntityTypeAttribute(NamespaceName="EVNODOR.Authorizations.DAL.Model", Name="ModuliApplicativi")]
    public class ModuliApplicativi : EntityObject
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
    }
}
