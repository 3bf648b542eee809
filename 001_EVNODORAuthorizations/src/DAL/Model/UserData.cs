/*
 * Plain in-memory holder for a user's account fields: username, display name, surname, name,
 * email, and a password with its confirmation. Each property only reads or writes its own backing
 * field. There is no validation, change tracking or persistence, and nothing here compares
 * Password with ConfirmPassword.
 */
namespace EVNODOR.Authorizations.DAL.Model {

    public class UserData {
        private string _username;
        public string Username {
            get { return _username; }
            set { _username = value; }
        }

        private string _displayName;
        public string DisplayName {
            get { return _displayName; }
            set { _displayName = value; }
        }

        private string _surname;
        public string Surname {
            get { return _surname; }
            set { _surname = value; }
        }

        private string _name;
        public string Name {
            get { return _name; }
            set { _name = value; }
        }

        private string _email;
        public string Email {
            get { return _email; }
            set { _email = value; }
        }

        private string _password;
        public string Password {
            get { return _password; }
            set { _password = value; }
        }

        private string _confirmPassword;
        public string ConfirmPassword {
            get { return _confirmPassword; }
            set { _confirmPassword = value; }
        }
    }
}
