/*
 * Plain data holder for a discount entry with a type, a display text and a decimal value. The
 * constructor sets all three, and each can be changed later through its property.
 */
using System;
using System.Xml.Serialization;
using System.Windows.Forms;

namespace WinComeleo.Utils
{
    public class Rabatt
    {
        private string type;

        public string Type
        {
            get { return type; }
            set { type = value; }
        }

        private string text;

        public string Text
        {
            get { return text; }
            set { text = value; }
        }

        private decimal value;

        public decimal Value
        {
            get { return this.value; }
            // The this. prefix is required because the field is named value, and inside the setter
            // that name means the implicit parameter.
            set { this.value = value; }
        }

        public Rabatt(string type, string text, decimal value)
        {
            this.type = type;
            this.text = text;
            this.value = value;
        }
    }
}
