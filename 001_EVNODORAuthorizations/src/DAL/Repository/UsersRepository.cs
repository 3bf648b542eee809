/*
 * Manages users across two stores: the ASP.NET Membership provider holds credentials, and the
 * users_Data table holds profile details linked through RefUserId to the aspnet_Users UserId.
 * CreateUser registers with Membership first and then looks up the new aspnet_Users row to link
 * the profile. DeleteUser removes the profile before the Membership account. UpdateUser checks the
 * new password against the provider's configured rules before replacing it, and ValidateUser loads
 * the user's features into AuthorizationGlobals after a successful login.
 */
using System;
using System.Linq;
using System.Data;
using System.Data.Objects;
using System.Data.Objects.DataClasses;
using System.Text.RegularExpressions;
using System.Web.Security;
using EVNODOR.Authorizations.DAL.Model;
using LinqDataAccess;

namespace EVNODOR.Authorizations.DAL.Repository
{
    public class UsersRepository
    {
        public aspnet_Users GetUserdataByUsername(SecurityDataModel _securityDb, string username)
        {
            // Compares against LoweredUserName after lowercasing the argument, so "ABC" finds
            // "abc"; First throws InvalidOperationException when no row matches, and a null
            // username throws.
            return _securityDb.aspnet_Users.First(x => x.LoweredUserName == username.ToLower());
        }

        public void CreateUser(SecurityDataModel _securityDb, UserData userData)
        {
            MembershipCreateStatus status;
            Guid sessionKey = Guid.NewGuid();
            // The account is created approved, with a fixed question and answer and a fresh Guid
            // as provider key; a null result means failure, and status says why.
            MembershipUser _membershipUser = Membership.CreateUser(userData.Username, userData.Password, userData.Email, "Question", "Answer", true, sessionKey, out status);
            if (_membershipUser != null)
            {
                // The aspnet_Users row that Membership just wrote supplies the UserId stored in
                // RefUserId.
                aspnet_Users aspnetUser = GetUserdataByUsername(_securityDb, _membershipUser.UserName);
                users_Data _newuser = new users_Data();
                _newuser.RefUserId = aspnetUser.UserId;
                _newuser.CreateDate = DateTime.Now;
                _newuser.UserName = userData.Username;
                _newuser.Surname = userData.Surname;
                _newuser.Name = userData.Name;
                _newuser.DisplayName = userData.DisplayName;
                _newuser.Email = userData.Email;
                if(_securityDb.CanAdd(_newuser))
                {
                    _securityDb.users_Data.AddObject(_newuser);                                
                }                
                _securityDb.SaveChanges();                                                
            }
            else
            {
                // A Membership failure comes out as an exception that carries the
                // MembershipCreateStatus name, and no profile row is created.
                throw new Exception("Errore creazione nuovo utente: " + status.ToString());
            }            
        }

        internal void UpdateUser(SecurityDataModel db, UserData _currentUser)
        {
            MembershipUser aspnetUser = Membership.GetUser(_currentUser.Username);
            if (aspnetUser != null)
            {
                if (!MeetsPasswordRules(_currentUser.Password))
                {
                    throw new ArgumentException("Errore aggiornamento utente: password non valida");
                }
                // ResetPassword returns a generated password that then serves as the old password
                // for ChangePassword, so the new password is set without knowing the current one.
                aspnetUser.ChangePassword(aspnetUser.ResetPassword(), _currentUser.Password);
                users_Data usersData = db.users_Data.FirstOrDefault(x => x.UserName == _currentUser.Username);
                usersData.UserName = _currentUser.Username;
                usersData.Surname = _currentUser.Surname;
                usersData.Name = _currentUser.Name;
                usersData.DisplayName = _currentUser.DisplayName;
                usersData.Email = _currentUser.Email;
            }
            // SaveChanges runs even when Membership has no such user, committing whatever else is
            // pending on db.
            db.SaveChanges();
        }
        private static bool MeetsPasswordRules(string password)
        {
            // Follows the provider's settings: with a minimum length of 7 and one required
            // non-alphanumeric character, "abc1234" fails the count and "abc123!" goes on to the
            // regex check, which is skipped when no expression is configured.
            if (String.IsNullOrEmpty(password) || password.Length < Membership.MinRequiredPasswordLength)
                return false;
            if (password.Count(c => !Char.IsLetterOrDigit(c)) < Membership.MinRequiredNonAlphanumericCharacters)
                return false;
            return String.IsNullOrEmpty(Membership.PasswordStrengthRegularExpression)
                || Regex.IsMatch(password, Membership.PasswordStrengthRegularExpression);
        }

        internal void DeleteUser(SecurityDataModel db, UserData _currentUser)
        {
            // The profile row is deleted and committed first, so if SaveChanges throws, the
            // Membership account is left in place.
            users_Data usersData = db.users_Data.FirstOrDefault(x => x.UserName == _currentUser.Username);
            db.users_Data.DeleteObject(usersData);
            db.SaveChanges();
            Membership.DeleteUser(_currentUser.Username);
        }

        /// <summary>
        /// Id holds RefUserId, the Membership user Guid, not the users_Data key; no sort is
        /// applied, so rows come in whatever order the database returns.
        /// </summary>
        internal DataTable GetAllUsers(SecurityDataModel db)
        {
            DataTable _someData = new DataTable();
            _someData.Columns.Add("Id", typeof(Guid));
            _someData.Columns.Add("Username", typeof(String));
            _someData.Columns.Add("Cognome", typeof(String));
            _someData.Columns.Add("Nome", typeof(String));
            _someData.Columns.Add("Nome visualizzato", typeof(String));            
            _someData.Columns.Add("Email", typeof(String));
            foreach (users_Data _user in db.users_Data)
            {
                DataRow _row = _someData.NewRow();
                _row["Id"] = _user.RefUserId;
                _row["Username"] = _user.UserName;
                _row["Cognome"] = _user.Surname;
                _row["Nome"] = _user.Name;
                _row["Nome visualizzato"] = _user.DisplayName;
                _row["Email"] = _user.Email;

                _someData.Rows.Add(_row);
            }
            return _someData;
        }

        internal users_Data GetUserByRefUserId(SecurityDataModel db, Guid key)
        {
            return db.users_Data.FirstOrDefault(x => x.RefUserId == key);
        }

        public bool ValidateUser(string username, string password)
        {
            bool isValid = false;
            SecurityDataModel _securityDb = AuthorizationGlobals.Instance.GetNewSecurityDataContext();
            // Features are loaded only after Membership accepts the credentials, though the new
            // context is created either way.
            isValid = Membership.ValidateUser(username, password);
            if (isValid)
            {
                AuthorizationGlobals.Instance.LoadFeaturesByUsername(_securityDb, username);                
            }
            return isValid;
        }
    }
}
