/*
 * Static string helpers that test for null or empty and split a name into a base part and a
 * numeric suffix whose width is given as numlen.
 */
using System;

namespace WinComeleo.Components
{
    public static class StrUtils
    {
        public static bool IsNull(string s)
        {
            return (s == null) || s.Length == 0;
        }
        /// <summary>
        /// Parses the last numlen characters as an integer: "Box03" with numlen 2 gives 3, while a
        /// non-digit suffix makes Int32.Parse throw.
        /// </summary>
        public static int IndexOfObjectName(string name, int numlen)
        {
            return Int32.Parse(name.Substring(name.Length - numlen, numlen));
        }
        public static string StrIndexOfObjectName(string name, int numlen)
        {
            return name.Substring(name.Length - numlen, numlen);
        }

        public static string ObjectBaseName(string name, int numlen)
        {
            return name.Substring(0, name.Length - numlen);
        }


    }
}
