/*
 * Fixed strings for a debug switch and the log4net configuration file.
 */
using log4net;

namespace PridaTix
{
    public class LoggingConstants
    {
        public const string PARAM_DEBUG = "-debug";
        public const string LOGFILE_NAME = "log4net-config-file";
        public const string LOGFILE = "config/log4net.config";
    }
}
