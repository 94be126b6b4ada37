using log4net;
using PostSharp.ImplementationDetails_de3c4a9b;

namespace PridaTix
{
    /// <summary>
    /// Lets traced code write Log.Indent(), Log.Unindent() and Log.GetIndentString() on its logger;
    /// all loggers share the one per-thread depth of LogIndentation.
    /// </summary>
    public static class LogIndentationExtension
    {
        public static void Indent(this ILog log)
        {
            LogIndentation.Indent();
        }

        public static void Unindent(this ILog log)
        {
            LogIndentation.Unindent();
        }

        public static string GetIndentString(this ILog log)
        {
            return LogIndentation.GetIndentString();
        }
    }
}
