/*
 * Wraps log4net calls so that a logging call made while another one is already running on the same
 * thread is dropped rather than recursing. A [ThreadStatic] flag marks the thread as busy for the
 * length of the inner logger call, and other threads are unaffected.
 */
using System;
using log4net;

namespace PostSharp.ImplementationDetails_de3c4a9b
{
    internal static class ReentrantLogGuard 
    {

        public static void DebugFormat(ILog logger, String format, object arg0, object arg1, object arg2)
        {
            // A nested call on this thread, e.g. one made from an argument's ToString, returns
            // without logging anything.
            if (isLogging)
                return;

            isLogging = true;
            try
            {
                logger.DebugFormat(format, arg0, arg1, arg2);
            }
            finally
            {
                // Cleared in finally, so an exception from the logger still leaves the thread able
                // to log again.
                isLogging = false;
            }
        }

        public static void ErrorFormat(ILog logger, String format, object[] args)
        {
            if (isLogging)
                return;

            isLogging = true;
            try
            {
                logger.ErrorFormat(format, args);
            }
            finally
            {
                isLogging = false;
            }
        }

        public static void DebugFormat2(ILog logger, String format, object[] args)
        {
            if (isLogging)
                return;

            isLogging = true;
            try
            {
                logger.DebugFormat(format, args);
            }
            finally
            {
                isLogging = false;
            }
        }

        public static readonly ILog LogfileHelper = LogManager.GetLogger("PridaTix.LogfileHelper");

        [ThreadStatic]
        private static bool isLogging;
        
    }
}
