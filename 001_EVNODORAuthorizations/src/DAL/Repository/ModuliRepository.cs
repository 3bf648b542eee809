/*
 * Adds, deletes, fetches and lists application modules on a SecurityDataModel context that the
 * caller passes in. Add and Delete commit at once with SaveChanges, and the listing copies the
 * modules into a DataTable.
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
    public class ModuliRepository
    {
        internal void Add(SecurityDataModel db, ModuliApplicativi moduloCorrente)
        {
            // SaveChanges runs even when CanAdd refuses the module, so any other changes pending
            // on db are committed.
            if (db.CanAdd(moduloCorrente))
                db.ModuliApplicativi.AddObject(moduloCorrente);
            db.SaveChanges();
        }

        internal void Delete(SecurityDataModel db, ModuliApplicativi moduloCorrente)
        {
            db.ModuliApplicativi.DeleteObject(moduloCorrente);
            db.SaveChanges();
        }

        internal ModuliApplicativi GetModuloById(SecurityDataModel db, int id)
        {
            return db.ModuliApplicativi.FirstOrDefault(x => x.Id == id);
        }

        /// <summary>
        /// Returns a DataTable typed as object, with the columns Id and "Descrizione modulo" and
        /// rows sorted by description.
        /// </summary>
        internal object GetAllModuliApplicativi(SecurityDataModel db)
        {
            DataTable _someData = new DataTable();
            _someData.Columns.Add("Id", typeof(Int32));
            _someData.Columns.Add("Descrizione modulo", typeof(String));
            foreach (ModuliApplicativi _ma in db.ModuliApplicativi.OrderBy(x => x.Descrizione))
            {
                DataRow _row = _someData.NewRow();
                _row["Id"] = _ma.Id;
                _row["Descrizione modulo"] = _ma.Descrizione;

                _someData.Rows.Add(_row);
            }
            return _someData;
        }
    }
}
