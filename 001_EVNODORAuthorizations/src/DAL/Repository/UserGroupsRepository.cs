/*
 * Reads which users belong to functional groups by joining users_Data to the
 * UtentiGruppiFunzionali link table, and marks memberships for removal. No method here calls
 * SaveChanges, so a removal stays pending on the context until the caller saves it.
 */
using System.Collections.Generic;
using System.Linq;
using EVNODOR.Authorizations.DAL.Model;
using System.Data.Objects;
using System.Data.Objects.DataClasses;

namespace EVNODOR.Authorizations.DAL.Repository
{
    public class UserGroupsRepository
    {
        internal IList<GruppiFunzionali> GetAllGroups(SecurityDataModel db)
        {
            return db.GruppiFunzionali.OrderBy(x => x.Descrizione).ToList();
        }

        /// <summary>
        /// A null gruppiFunzionali throws when its Id is read; members come back ordered by
        /// DisplayName.
        /// </summary>
        internal IList<users_Data> GetUsersInGroup(SecurityDataModel db, GruppiFunzionali gruppiFunzionali)
        {
            var usersInGroup = (from ud in db.users_Data
                                join ugf in db.UtentiGruppiFunzionali on ud.Id equals ugf.FK_Utente
                                where ugf.FK_Gruppo == gruppiFunzionali.Id
                                select ud).OrderBy(x => x.DisplayName);
            return usersInGroup.ToList();
        }

        internal object GetUsersAvailableByGroup(SecurityDataModel db, int _groupId)
        {
            var usersincurrentGroup = from ud in db.users_Data
                                      join ugf in db.UtentiGruppiFunzionali on ud.Id equals ugf.FK_Utente
                                      where ugf.FK_Gruppo == _groupId
                                      select ud;

            // The query is returned without running, so it executes against db only when the
            // caller enumerates it, and db must still be usable then.
            var usersAvailable = db.users_Data.Except(usersincurrentGroup).OrderBy(x => x.DisplayName);
            return usersAvailable;
        }

        internal void RemoveUser(SecurityDataModel db, int idUser, int idGroup)
        {
            // Only the first matching link is marked for deletion; a user who is not in the group
            // is left unchanged.
            var userGroup = db.UtentiGruppiFunzionali.FirstOrDefault(x => x.FK_Utente == idUser && x.FK_Gruppo == idGroup);
            if (userGroup != null)
                db.UtentiGruppiFunzionali.DeleteObject(userGroup);
        }
    }
}
