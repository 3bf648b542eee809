/*
 * Reads and edits functional groups and their feature links on a SecurityDataModel context that
 * the caller passes in. The listing methods copy entities into DataTables with fixed column names,
 * sorted by description. Add, Delete and the link removal commit at once through SaveChanges on
 * that same context, so any other changes pending on it are saved too. GetGroupById returns the
 * tracked entity that Delete can then remove.
 */
using System;
using System.Linq;
using System.Data;
using System.Data.Objects;
using System.Data.Objects.DataClasses;
using EVNODOR.Authorizations.DAL.Model;
using LinqDataAccess;

namespace EVNODOR.Authorizations.DAL.Repository
{
    public class GruppiFunzionaliRepository
    {
        /// <summary>
        /// Builds a two-column table with one row per group, in ascending Descrizione order; with
        /// no groups it returns the columns and no rows.
        /// </summary>
        internal DataTable GetAllGruppiFunzionali(SecurityDataModel db)
        {
            DataTable _someData = new DataTable();
            _someData.Columns.Add("Id", typeof(Int32));
            _someData.Columns.Add("Descrizione", typeof(String));
            foreach (GruppiFunzionali _gf in db.GruppiFunzionali.OrderBy(x => x.Descrizione))
            {
                DataRow _row = _someData.NewRow();
                _row["Id"] = _gf.Id;
                _row["Descrizione"] = _gf.Descrizione;

                _someData.Rows.Add(_row);
            }
            return _someData;
        }

        internal void Add(SecurityDataModel db, GruppiFunzionali gruppoCorrente)
        {
            // SaveChanges runs whether or not CanAdd let the group be attached, so other pending
            // changes on db are committed even when nothing is added.
            if (db.CanAdd(gruppoCorrente))
                db.GruppiFunzionali.AddObject(gruppoCorrente);
            db.SaveChanges();
        }

        internal void Delete(SecurityDataModel db, GruppiFunzionali gruppoCorrente)
        {
            db.GruppiFunzionali.DeleteObject(gruppoCorrente);
            db.SaveChanges();
        }

        internal GruppiFunzionali GetGroupById(SecurityDataModel db, int p)
        {
            return db.GruppiFunzionali.FirstOrDefault(x => x.Id == p);
        }

        internal DataTable GetFeaturesByGroupId(SecurityDataModel db, int p)
        {
            DataTable _someData = new DataTable();
            _someData.Columns.Add("Id", typeof(Int32));
            _someData.Columns.Add("Descrizione funzionalità", typeof(String));
            
            // Joins each feature to its link rows for group p, so a feature linked to the group by
            // two rows appears twice in the table.
            var allFeatureByGroup = (from fa in db.FeatureApplicative
                                     join fgf in db.FunzionalitaGruppiFunzionali on fa.Id equals fgf.FK_Funzionalità
                                     where fgf.FK_Gruppo == p
                                     select fa).OrderBy(x => x.Descrizione);

            foreach (FeatureApplicative _fa in allFeatureByGroup)
            {
                DataRow _row = _someData.NewRow();
                _row["Id"] = _fa.Id;
                _row["Descrizione funzionalità"] = _fa.Descrizione;

                _someData.Rows.Add(_row);
            }
            return _someData; 
        }

        internal void RemoveFeatureByFeatureAndGroup(SecurityDataModel db, int idFeature, int idGruppo)
        {
            // Marks every link row for this feature and group pair, duplicates included; when
            // nothing matches, SaveChanges still runs.
            foreach (FunzionalitaGruppiFunzionali _fgf in db.FunzionalitaGruppiFunzionali.Where(x=>x.FK_Gruppo == idGruppo && x.FK_Funzionalità == idFeature))
            {
                db.FunzionalitaGruppiFunzionali.DeleteObject(_fgf);
            }
            db.SaveChanges();
        }
    }
}
