// Stands in for the ASP.NET SQL membership provider and its aspnet_regsql procedures: the accounts that
// EVNODOR.Authorizations' UsersRepository creates and signs in live in PMSecurity's aspnet_Users, and
// their salted SHA-256 password hashes in aspnet_Membership, read and written through SqlClient.
// Config: connectionStringName names the connection string of PMSecurity; applicationName (default "/")
// keeps apart the accounts of several applications. Only CreateUser and ValidateUser are served.
using System;
using System.Collections.Specialized;
using System.Configuration;
using System.Data.SqlClient;
using System.Security.Cryptography;
using System.Text;
using System.Web.Security;

namespace PMSecurity.Membership
{
    public class PMSecurityMembershipProvider : MembershipProvider
    {
        private string connectionString;

        public override string ApplicationName { get; set; }

        // aspnet_Users.ApplicationId, derived from the application's name.
        private Guid ApplicationId
        {
            // The id is the MD5 hash of the lower-cased name, computed again on each read, so the
            // same name always gives the same id. The ASP.NET provider instead keeps a row per
            // application in aspnet_Applications.
            get { return new Guid(MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(ApplicationName.ToLowerInvariant()))); }
        }

        public override void Initialize(string name, NameValueCollection config)
        {
            base.Initialize(name, config);
            connectionString = ConfigurationManager.ConnectionStrings[config["connectionStringName"]].ConnectionString;
            ApplicationName = config["applicationName"] ?? "/";
        }

        public override MembershipUser CreateUser(string username, string password, string email, string passwordQuestion,
            string passwordAnswer, bool isApproved, object providerUserKey, out MembershipCreateStatus status)
        {
            // No checks on password length, strength, e-mail or question are made here, unlike
            // SqlMembershipProvider, which returns statuses such as InvalidPassword. Only a
            // duplicate name fails.
            Guid userId = providerUserKey as Guid? ?? Guid.NewGuid();
            DateTime now = DateTime.Now;
            byte[] salt = new byte[16];
            using (var random = RandomNumberGenerator.Create()) random.GetBytes(salt);
            using (var cn = new SqlConnection(connectionString))
            {
                cn.Open();
                if ((int)Command(cn, null, "select count(*) from dbo.aspnet_Users where ApplicationId = @0 and LoweredUserName = @1",
                    ApplicationId, username.ToLowerInvariant()).ExecuteScalar() > 0)
                {
                    status = MembershipCreateStatus.DuplicateUserName;
                    return null;
                }
                using (SqlTransaction tr = cn.BeginTransaction())
                {
                    Command(cn, tr, "insert into dbo.aspnet_Users (ApplicationId, UserId, UserName, LoweredUserName, IsAnonymous, LastActivityDate) " +
                        "values (@0, @1, @2, @3, 0, @4)", ApplicationId, userId, username, username.ToLowerInvariant(), now).ExecuteNonQuery();
                    Command(cn, tr, "insert into dbo.aspnet_Membership (UserId, Password, PasswordSalt, Email, IsApproved, CreateDate) " +
                        "values (@0, @1, @2, @3, @4, @5)", userId, Hash(password, salt), Convert.ToBase64String(salt),
                        (object)email ?? DBNull.Value, isApproved, now).ExecuteNonQuery();
                    tr.Commit();
                }
            }
            status = MembershipCreateStatus.Success;
            return new MembershipUser(Name, username, userId, email, passwordQuestion, null, isApproved, false, now, now, now, now, DateTime.MinValue);
        }

        // True for an approved account of this application whose password matches.
        public override bool ValidateUser(string username, string password)
        {
            using (var cn = new SqlConnection(connectionString))
            {
                cn.Open();
                using (SqlDataReader reader = Command(cn, null, "select m.Password, m.PasswordSalt from dbo.aspnet_Membership m " +
                    "join dbo.aspnet_Users u on u.UserId = m.UserId where u.ApplicationId = @0 and u.LoweredUserName = @1 and m.IsApproved = 1",
                    ApplicationId, username.ToLowerInvariant()).ExecuteReader())
                {
                    // A failed attempt is not counted, and no lockout or last-login date is
                    // written, unlike SqlMembershipProvider.
                    return reader.Read() && reader.GetString(0) == Hash(password, Convert.FromBase64String(reader.GetString(1)));
                }
            }
        }

        private static string Hash(string password, byte[] salt)
        {
            using (var sha = SHA256.Create())
            {
                byte[] bytes = Encoding.UTF8.GetBytes(password);
                byte[] salted = new byte[salt.Length + bytes.Length];
                salt.CopyTo(salted, 0);
                bytes.CopyTo(salted, salt.Length);
                return Convert.ToBase64String(sha.ComputeHash(salted));
            }
        }

        private static SqlCommand Command(SqlConnection cn, SqlTransaction tr, string sql, params object[] values)
        {
            var cmd = new SqlCommand(sql, cn, tr);
            for (int i = 0; i < values.Length; i++)
                cmd.Parameters.AddWithValue("@" + i, values[i]);
            return cmd;
        }

        // Nothing in the project calls the members below.
        public override bool EnablePasswordRetrieval { get { throw new NotSupportedException(); } }
        public override bool EnablePasswordReset { get { throw new NotSupportedException(); } }
        public override bool RequiresQuestionAndAnswer { get { throw new NotSupportedException(); } }
        public override int MaxInvalidPasswordAttempts { get { throw new NotSupportedException(); } }
        public override int PasswordAttemptWindow { get { throw new NotSupportedException(); } }
        public override bool RequiresUniqueEmail { get { throw new NotSupportedException(); } }
        public override MembershipPasswordFormat PasswordFormat { get { throw new NotSupportedException(); } }
        public override int MinRequiredPasswordLength { get { throw new NotSupportedException(); } }
        public override int MinRequiredNonAlphanumericCharacters { get { throw new NotSupportedException(); } }
        public override string PasswordStrengthRegularExpression { get { throw new NotSupportedException(); } }
        public override bool ChangePasswordQuestionAndAnswer(string username, string password, string newPasswordQuestion, string newPasswordAnswer) { throw new NotSupportedException(); }
        public override string GetPassword(string username, string answer) { throw new NotSupportedException(); }
        public override bool ChangePassword(string username, string oldPassword, string newPassword) { throw new NotSupportedException(); }
        public override string ResetPassword(string username, string answer) { throw new NotSupportedException(); }
        public override void UpdateUser(MembershipUser user) { throw new NotSupportedException(); }
        public override bool UnlockUser(string userName) { throw new NotSupportedException(); }
        public override MembershipUser GetUser(object providerUserKey, bool userIsOnline) { throw new NotSupportedException(); }
        public override MembershipUser GetUser(string username, bool userIsOnline) { throw new NotSupportedException(); }
        public override string GetUserNameByEmail(string email) { throw new NotSupportedException(); }
        public override bool DeleteUser(string username, bool deleteAllRelatedData) { throw new NotSupportedException(); }
        public override MembershipUserCollection GetAllUsers(int pageIndex, int pageSize, out int totalRecords) { throw new NotSupportedException(); }
        public override int GetNumberOfUsersOnline() { throw new NotSupportedException(); }
        public override MembershipUserCollection FindUsersByName(string usernameToMatch, int pageIndex, int pageSize, out int totalRecords) { throw new NotSupportedException(); }
        public override MembershipUserCollection FindUsersByEmail(string emailToMatch, int pageIndex, int pageSize, out int totalRecords) { throw new NotSupportedException(); }
    }
}
