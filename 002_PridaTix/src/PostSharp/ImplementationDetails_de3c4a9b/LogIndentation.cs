/*
 * Tracks a per-thread nesting depth and turns it into padding for log lines. The ThreadLocal<int>
 * is kept in AppDomain data under a fixed key, so all code in the AppDomain that reads that key
 * shares one counter object, while each thread still counts on its own.
 */
using System;
using System.Threading;

namespace PostSharp.ImplementationDetails_de3c4a9b
{
    internal static class LogIndentation 
    {
        private static ThreadLocal<int> indentLevel;


        static LogIndentation()
        {
            indentLevel = (ThreadLocal<int>)AppDomain.CurrentDomain.GetData("PostSharp.Patterns.Diagnostics.IndentationLevel");
            if (indentLevel == null)
            {
                AppDomain.CurrentDomain.SetData("PostSharp.Patterns.Diagnostics.IndentationLevel", new ThreadLocal<int>());
                indentLevel = (ThreadLocal<int>)AppDomain.CurrentDomain.GetData("PostSharp.Patterns.Diagnostics.IndentationLevel");
            }
            

        }

        public static void Indent()
        {
            indentLevel.Value++;
        }

        public static void Unindent()
        {
            indentLevel.Value--;
        }

        static private int GetIndentLevel()
        {
            return indentLevel.Value;
        }

        public static string GetIndentString()
        {
            // Two spaces per level, e.g. depth 3 gives 6 spaces.
            return new string(' ', GetIndentLevel() * 2);
        }

    }
}
