/*
 * Reads and maintains the feature catalogue. It lists modules for selection, flattens all features
 * into a table for display, looks a feature up by id, and adds or deletes features, saving each
 * change at once through the context passed in.
 */
namespace EVNODOR.Authorizations.DAL.Repository
{
	#region Using directives

	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Web;
    using System.Data;

    using LinqDataAccess;
    using EVNODOR.Authorizations.DAL.Model;
    
	#endregion

    public class FunzionalitaRepository
    {
        public IList<ModuliApplicativi> GetAllModuliApplicativi(SecurityDataModel db)
        {
            return db.ModuliApplicativi.OrderBy(x=>x.Descrizione).ToList();
        }

        /// <summary>
        /// Consumers must read rows by these exact column names, including the space in "Codice
        /// Feature".
        /// </summary>
        internal DataTable GetAllFeatureApplicative(SecurityDataModel db)
        {
            DataTable dt = new DataTable();
            dt.Columns.Add("Id", typeof(Int32));
            dt.Columns.Add("Modulo", typeof(String));
            dt.Columns.Add("Descrizione", typeof(String));
            dt.Columns.Add("Codice Feature", typeof(String));
            DataRow dr;
            var l = db.FeatureApplicative.OrderBy(x=>x.Descrizione).ToList();
            foreach (FeatureApplicative fa in l)
            {
                dr = dt.NewRow();
                dr["Id"] = fa.Id;
                // Reads the related module of each feature, so every feature is expected to have
                // one.
                dr["Modulo"] = fa.ModuliApplicativi.Descrizione;
                dr["Descrizione"] = fa.Descrizione;
                dr["Codice Feature"] = fa.CodiceFeature;
                dt.Rows.Add(dr);
            }
            return dt;
        }

        internal void Add(SecurityDataModel db, FeatureApplicative featureCorrente)
        {
            // DALHelpers.CanAdd gates the insert, but SaveChanges runs either way, so any other
            // pending changes on the context are saved even when the feature is not added.
            if (DALHelpers.CanAdd(db, featureCorrente))
                db.FeatureApplicative.AddObject(featureCorrente);
            db.SaveChanges();
        }

        internal void Delete(SecurityDataModel db, FeatureApplicative featureCorrente)
        {
            // The entity must be tracked by this same context, and the deletion is saved
            // immediately.
            db.FeatureApplicative.DeleteObject(featureCorrente);
            db.SaveChanges();
        }

        internal FeatureApplicative GetFeatureById(SecurityDataModel db, Int32 id)
        {
            // Returns null when no feature has the given id.
            return db.FeatureApplicative.FirstOrDefault(x => x.Id == id);
        }
    }
}
