/*
 * Supports assigning features to functional groups. It lists modules, finds the features of a
 * module that a group does not yet have, and stages the link row that grants one.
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

	public class AddFeatureRepository
	{
        public IList<ModuliApplicativi> GetAllModuli(SecurityDataModel db)
        {
            return db.ModuliApplicativi.OrderBy(x => x.Descrizione).ToList();
        }

        public IList<FeatureApplicative> GetFeatureByIdModuloAndGroup(SecurityDataModel db, Int32 idModulo, Int32 idGruppo)
        {
            // Features already linked to the group; this is the set removed below.
            var subQuery = (from fa in db.FeatureApplicative
                            join fgf1 in db.FunzionalitaGruppiFunzionali on fa.Id equals fgf1.FK_Funzionalità
                            where fgf1.FK_Gruppo == idGruppo
                            select fa);
            // Example: module 3 has features 10, 11 and 12, and group 5 already links 11, so the
            // result is 10 and 12, ordered by Descrizione. Except also removes duplicate rows.
            var res = db.FeatureApplicative.Where(x => x.FK_Modulo == idModulo).Except(subQuery).OrderBy(x => x.Descrizione).ToList();
            return res;
        }

        internal void AddFeatureToGroup(SecurityDataModel db, Int32 idGruppo, Int32 idFeature)
        {
            FunzionalitaGruppiFunzionali fgf = new FunzionalitaGruppiFunzionali();
            fgf.FK_Funzionalità = idFeature;
            fgf.FK_Gruppo = idGruppo;
            // The row is only staged on the context; nothing is written until the caller runs
            // SaveChanges.
            db.FunzionalitaGruppiFunzionali.AddObject(fgf);
        }
    }
}
