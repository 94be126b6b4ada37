using System;
using System.Windows.Forms;

namespace WinComeleo
{
    /// <summary>
    /// Textbox, welches Validierungen zulässt
    /// </summary>
    public class ValidationTextBox : TextBox
    {
        /// <summary>
        /// ValidationString Private Variable
        /// </summary>
        private String _validationstring = String.Empty;

        /// <summary>
        /// CaseSensitiveValidation Private Variable
        /// </summary>
        private bool _casesensitivevalidation;


        /// <summary>
        /// ValidationString
        /// </summary>
        public String ValidationString
        {
            get
            {
                return _validationstring;
            }
            set
            {
                // Null is rejected here; the field starts out empty.
                if (value == null)
                    throw new ArgumentNullException("ValidationString", "A property nem lehet NULL!");

                if (_validationstring != value)
                {
                    _validationstring = value;
                }
            }
        }

        /// <summary>
        /// CaseSensitiveValidation
        /// </summary>
        public bool CaseSensitiveValidation
        {
            get
            {
                return _casesensitivevalidation;
            }
            set
            {
                if (_casesensitivevalidation != value)
                {
                    _casesensitivevalidation = value;
                }
            }
        }

        /// <summary>
        /// Konstruktor, mit alapvető megjelenéssel
        /// </summary>
        public ValidationTextBox()
        {

        }

        /// <summary>
        /// A validálási string alapján kitervezi az érvénytelen karaktereket a textboxból
        /// </summary>
        /// <returns>Sikerrel tértek-e vissza, vagy hibával</returns>
        public bool RemoveInvalidChars()
        {
            // True means at least one character was removed.
            bool _errorcatched = false;

            //Köztes string
            String _removedstring = "";

            //A karakter, aminek az érvényességét vizsgáljuk
            String _charstring = "";

            //Eltároljuk, case-sensitive validálás esetén
            String _tempValidationString;

            //Ha nem case sensitive, akkor minden kis betűt nagybetűre változtatunk
            if (_casesensitivevalidation)
                _tempValidationString = _validationstring;
            else
                _tempValidationString = _validationstring.ToUpper();

            //karakter amit vizsgálunk
            char _char;
            foreach (char _char_tmp in this.Text)
            {
                _char = _char_tmp;

                //Ha nincs megadva caseSensitive validálás, akkor minden beírt karaktert nagybetűvé alakítunk
                switch (_char)
                {
                    //Ezek lesznek átengedve
                    case '\t':
                    // Tab, carriage return and line feed are kept even when not listed in the
                    // allowed set.
                    case '\r':
                    case '\n':
                        _removedstring += _char;
                        break;
                    default:
                        if (_casesensitivevalidation)
                            _charstring = _char.ToString();
                        else
                            _charstring = (_char.ToString()).ToUpper();

                        if (_tempValidationString.IndexOf(_charstring) >= 0)
                        {
                            _removedstring += _char;
                        }
                        else
                        {
                            _errorcatched = true;
                        }
                        break;
                }
            }

            // Reassigning Text moves the caret and raises TextChanged even when nothing was
            // removed.
            Text = _removedstring;

            return _errorcatched;
        }


        /// <summary>
        /// Csak enget a karaktereket lehet beírni
        /// </summary>
        /// <param name="message"></param>
        protected override void WndProc(ref Message message)
        {
            // Only WM_CHAR is filtered; key-down messages and pasted text still reach the box, so
            // call RemoveInvalidChars to clean those up.
            const int WM_CHAR = 0x0102;

            if ((message.Msg == WM_CHAR))
            {
                // The character code is taken from the low part of WParam.
                Char _pressedkey = (Char)(int)(IntPtr)message.WParam;

                int _keycode = Convert.ToInt32((Char)(int)(IntPtr)message.WParam);

                String _charstring;
                String _tempValidationString;

                String _validnumberstring = "0123456789";

                // Unless validation is case-sensitive, both the key and the allowed set are
                // upper-cased before the lookup, as in RemoveInvalidChars.
                if (_casesensitivevalidation)
                {
                    _charstring = _pressedkey.ToString();
                    _tempValidationString = _validationstring;
                }
                else
                {
                    _charstring = (_pressedkey.ToString()).ToUpper();
                    _tempValidationString = _validationstring.ToUpper();
                }


                switch (_pressedkey)
                {
                    // Backspace, tab, form feed and enter always pass so editing and navigation
                    // keep working.
                    case (Char)8: //BackSpace
                    case (Char)9: //Tab
                    case (Char)12: //Formfeed
                    case (Char)13: //Enter
                        base.WndProc(ref message);
                        break;
                    default:
                        //Ha a lekérdezett karakter az érvényes karaktereink között van, akkor ENTER
                        if (_tempValidationString.IndexOf(_charstring) >= 0)
                        {

                            if (!_casesensitivevalidation)
                            {
                                // Ha '-'-ot enged, vagy 'bármit' és számot, akkor ENTER
                                if (_tempValidationString.IndexOf("-") != -1 || (_tempValidationString.IndexOf(_validnumberstring) != -1 && _validnumberstring.IndexOf(_pressedkey) != -1))
                                {
                                    base.WndProc(ref message);
                                }
                                else
                                {
                                    // 97 to 122 are 'a' to 'z': these have 32 subtracted, turning
                                    // 'a' (97) into 'A' (65); any other accepted key passes as it is.
                                    if ((_keycode < 97) || (_keycode > 122))
                                    {
                                        base.WndProc(ref message);
                                    }
                                    else
                                    {
                                        message.WParam = (IntPtr)((Convert.ToInt32((Char)(int)(IntPtr)message.WParam)) - 32);
                                        base.WndProc(ref message);
                                    }
                                }
                            }
                            else
                                base.WndProc(ref message);
                        }
                        break;
                }
            }
            else
            {
                base.WndProc(ref message);
            }
        }

    }
}
