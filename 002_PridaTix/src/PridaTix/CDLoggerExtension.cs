/*
 * Adds ILog extension methods for log4net levels that ILog itself lacks, plus a custom PROCESS
 * level. Each level has a core method that takes a custom object: it stores the object's text in
 * the thread's CustomObject context property, logs through ILogger.Log and, in the locked
 * variants, clears the property afterwards. The shorter overloads pass a null custom object, and
 * the Format variants build the message with string.Format first, so for them the property reads
 * "<NULL>".
 */
using System;
using log4net;
using System.Reflection;
using log4net.Core;
using log4net.Repository.Hierarchy;
using log4net.Appender;
using log4net.Layout;
using log4net.Filter;
using System.Runtime.CompilerServices;

namespace PridaTix
{
    public static class CDLoggerExtension
    {
        /// <summary>
        /// One static lock shared by every locked core method, so only one set, log and reset
        /// sequence runs at a time, across all threads and loggers.
        /// </summary>
        private static object _locker = new object();

        /// <summary>
        /// Custom level at 45000, between log4net's Info (40000) and Notice (50000): an INFO
        /// threshold lets PROCESS events through, and a NOTICE threshold blocks them.
        /// </summary>
        private static readonly Level _levelProcess = new Level(45000, "PROCESS");
        /// <summary>
        /// Same number as the value of _levelProcess, exposed as a compile-time constant.
        /// </summary>
        public const int PROCESS = 45000;

        #region Emergency

        /// <summary>
        /// Logs at Emergency, whose value of 120000 is the highest among the levels used here.
        /// </summary>
        public static void Emergency(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // DeclaringType is CDLoggerExtension, and log4net treats it as the stack boundary,
                // so location information in layouts names the code that called Emergency rather
                // than this method.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Emergency, message, exception);
                // Cleared so that a later event on this thread that does not set the property
                // carries no stale value.
                resetCustomObject();
            }
        }

        public static void Emergency(this ILog log, object message, Exception exception)
        {
            // setCustomObject records a null custom object as "<NULL>".
            log.Emergency(message, exception, null);
        }

        public static void Emergency(this ILog log, object message)
        {
            log.Emergency(message, null, null);
        }

        public static void EmergencyFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            // Formatting happens before log4net's level check inside Log, so a disabled level
            // still pays for string.Format, and a malformed format string throws FormatException
            // here.
            string formattedMsg = string.Format(message, args);
            log.Emergency(formattedMsg, exception, null);
        }

        #endregion

        #region Fatal

        public static void Fatal(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Level.Fatal is 110000, one step below Emergency.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Fatal, message, exception);
                resetCustomObject();
            }
        }

        #endregion

        #region Alert

        public static void Alert(this ILog log, object message, Exception exception, object customObject)
        {
            setCustomObject(customObject);
            log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Alert, message, exception);
        }

        public static void Alert(this ILog log, object message, Exception exception)
        {
            // Both shorter Alert overloads funnel into the three-argument version with a null
            // custom object.
            log.Alert(message, exception, null);
        }

        public static void Alert(this ILog log, object message)
        {
            log.Alert(message, null, null);
        }

        public static void AlertFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            // Example: AlertFormat(log, "Item {0} of {1}", null, 3, 10) logs "Item 3 of 10" with
            // no exception.
            string formattedMsg = string.Format(message, args);
            log.Alert(formattedMsg, exception, null);
        }

        #endregion

        #region Critical

        public static void Critical(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Critical (90000) sits between Alert and Severe in log4net's ordering.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Critical, message, exception);
                resetCustomObject();
            }
        }

        public static void Critical(this ILog log, object message, Exception exception)
        {
            log.Critical(message, exception, null);
        }

        public static void Critical(this ILog log, object message)
        {
            log.Critical(message, null, null);
        }

        public static void CriticalFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            log.Critical(formattedMsg, exception, null);
        }

        #endregion

        #region Sever

        public static void Severe(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Severe is 80000, just above Error (70000), so an ERROR threshold lets it
                // through.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Severe, message, exception);
                resetCustomObject();
            }
        }

        public static void Severe(this ILog log, object message, Exception exception)
        {
            log.Severe(message, exception, null);
        }

        public static void Severe(this ILog log, object message)
        {
            log.Severe(message, null, null);
        }

        public static void SevereFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            log.Severe(formattedMsg, exception, null);
        }

        #endregion

        #region Error

        public static void Error(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // For Error, as for Fatal, Warn, Info and Debug, only this form with a custom
                // object is added; shorter calls bind to ILog's own instance methods, which C#
                // prefers over extension methods.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Error, message, exception);
                resetCustomObject();
            }
        }

        #endregion

        #region Warn

        public static void Warn(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // A Warn (60000) event with the custom object attached.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Warn, message, exception);
                resetCustomObject();
            }
        }

        #endregion

        #region Notice

        public static void Notice(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Notice is 50000, directly above PROCESS, so a NOTICE threshold shows Notice
                // events but hides PROCESS events.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Notice, message, exception);
                resetCustomObject();
            }
        }

        public static void Notice(this ILog log, object message, Exception exception)
        {
            log.Notice(message, exception, null);
        }

        public static void Notice(this ILog log, object message)
        {
            log.Notice(message, null, null);
        }

        public static void NoticeFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            log.Notice(formattedMsg, exception, null);
        }

        #endregion

        #region Info

        public static void Info(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Info is 40000, so PROCESS (45000) events pass wherever Info events pass.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Info, message, exception);
                resetCustomObject();
            }
        }

        #endregion

        #region Debug

        public static void Debug(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Debug, message, exception);
                resetCustomObject();
            }
        }

        #endregion

        #region Fine

        public static void Fine(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Fine shares 30000 with Debug, so a DEBUG threshold passes Fine events too.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Fine, message, exception);
                resetCustomObject();
            }
        }

        public static void Fine(this ILog log, object message, Exception exception)
        {
            log.Fine(message, exception, null);
        }

        public static void Fine(this ILog log, object message)
        {
            log.Fine(message, null, null);
        }

        public static void FineFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            log.Fine(formattedMsg, exception, null);
        }

        #endregion

        #region Trace

        public static void Trace(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Trace is 20000, the same value as Finer.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Trace, message, exception);
                resetCustomObject();
            }
        }

        public static void Trace(this ILog log, object message, Exception exception)
        {
            log.Trace(message, exception, null);
        }

        public static void Trace(this ILog log, object message)
        {
            log.Trace(message, null, null);
        }

        public static void TraceFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            // With no args, params supplies an empty array, so a message containing "{0}" makes
            // string.Format throw FormatException.
            log.Trace(formattedMsg, exception, null);
        }
        #endregion

        #region Finer

        public static void Finer(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Finer events pass exactly where Trace events do, since both are 20000.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Finer, message, exception);
                resetCustomObject();
            }
        }

        public static void Finer(this ILog log, object message, Exception exception)
        {
            log.Finer(message, exception, null);
        }

        public static void Finer(this ILog log, object message)
        {
            log.Finer(message, null, null);
        }

        public static void FinerFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            log.Finer(formattedMsg, exception, null);
        }
        #endregion

        #region Verbose

        public static void Verbose(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                // Verbose is 10000, equal to Finest; these are the lowest named levels used here.
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Verbose, message, exception);
                resetCustomObject();
            }
        }

        public static void Verbose(this ILog log, object message, Exception exception)
        {
            log.Verbose(message, exception, null);
        }

        public static void Verbose(this ILog log, object message)
        {
            log.Verbose(message, null, null);
        }

        public static void VerboseFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            log.Verbose(formattedMsg, exception, null);
        }
        #endregion

        #region Finest

        public static void Finest(this ILog log, object message, Exception exception, object customObject)
        {
            lock (_locker)
            {
                setCustomObject(customObject);
                log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, Level.Finest, message, exception);
                resetCustomObject();
            }
        }

        public static void Finest(this ILog log, object message, Exception exception)
        {
            log.Finest(message, exception, null);
        }

        public static void Finest(this ILog log, object message)
        {
            log.Finest(message, null, null);
        }

        public static void FinestFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            log.Finest(formattedMsg, exception, null);
        }
        #endregion

        #region Property Setup

        /// <summary>
        /// Turns the custom object into the text stored under CustomObject in log4net's per-thread
        /// ThreadContext properties: null gives "&lt;NULL&gt;", an object whose ToString is null or
        /// empty gives "&lt;EMPTY&gt;", and anything else gives its ToString.
        /// </summary>
        private static void setCustomObject(object customObject)
        {
            if (customObject == null)
            {
                ThreadContext.Properties["CustomObject"] = "<NULL>";
            }
            else
            {
                if (String.IsNullOrEmpty(customObject.ToString()))
                {
                    ThreadContext.Properties["CustomObject"] = "<EMPTY>";
                }
                else
                {
                    // Example: a customObject of 42 stores "42".
                    ThreadContext.Properties["CustomObject"] = customObject.ToString();
                }
            }
        }

        private static void resetCustomObject()
        {
            // Sets the value to null rather than removing the key.
            ThreadContext.Properties["CustomObject"] = null;
        }

        #endregion

        #region Process

        public static void Process(this ILog log, object message, Exception exception, object customObject)
        {
            setCustomObject(customObject);
            // The Level object is passed directly, so %level in a layout prints its name, PROCESS.
            log.Logger.Log(MethodBase.GetCurrentMethod().DeclaringType, _levelProcess, message, exception);
        }

        /// <summary>
        /// These overloads take string messages rather than object messages, and each forwards with
        /// a null custom object.
        /// </summary>
        public static void Process(this ILog log, string message, Exception exception)
        {
            log.Process(message, exception, null);
        }

        public static void Process(this ILog log, string message)
        {
            log.Process(message, null, null);
        }

        public static void ProcessFormat(this ILog log, string message, Exception exception, params object[] args)
        {
            string formattedMsg = string.Format(message, args);
            // Example: ProcessFormat(log, "{0} done", null, "Import") logs "Import done" at level
            // 45000.
            log.Process(formattedMsg, exception, null);
        }

        #endregion


    }
}
