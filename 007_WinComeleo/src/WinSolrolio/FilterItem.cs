/*
 * Holds an article value together with three filter strings as a plain data object, with no logic
 * beyond getting and setting them.
 */
namespace WinComeleo
{
    /// <summary>
    /// Each property starts as null, since none of the backing fields is initialized.
    /// </summary>
    public class FilterItem
    {
        private string _article;
        private string _filter1;
        private string _filter2;
        private string _filter3;

        public string Article
        {
            get
            {
                return this._article;
            }
            set
            {
                this._article = value;
            }
        }

        public string Filter1
        {
            get
            {
                return this._filter1;
            }
            set
            {
                this._filter1 = value;
            }
        }

        public string Filter2
        {
            get
            {
                return this._filter2;
            }
            set
            {
                this._filter2 = value;
            }
        }

        public string Filter3
        {
            get
            {
                return this._filter3;
            }
            set
            {
                this._filter3 = value;
            }
        }
    }
}
