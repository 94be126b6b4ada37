/*
 * Stores a name, an integer ID and an email address. They can be set through the three-argument
 * constructor or through the matching properties.
 */
namespace WinComeleo
{
    public class Part
    {
        private string mEmail;

        private string mName;

        private int mID;

        /// <summary>
        /// Leaves both strings null and the ID at 0 until the properties are assigned.
        /// </summary>
        public Part()
        {
        }
        public Part(string VertreterName, int VertreterID, string VertreterEmail)
        {
            this.mName = VertreterName;
            this.mID = VertreterID;
            this.mEmail = VertreterEmail;
        }

        public string VertreterName
        {
            get { return this.mName; }
            set { this.mName = value; }
        }

        public string VertreterEmail
        {
            get { return this.mEmail; }
            set { this.mEmail = value; }
        }

        public int VertreterID
        {
            get { return this.mID; }
            set { this.mID = value; }
        }
    }
}
