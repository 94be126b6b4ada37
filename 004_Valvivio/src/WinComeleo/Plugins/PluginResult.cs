/*
 * A plugin run's outcome: a success flag, false until set, plus text messages.
 */
using System.Collections.Generic;

namespace Valvivio.WinComeleo.Plugins
{
    public class PluginResult
    {
        public PluginResult()
        {
            // Starts empty, so a new result accepts messages without a null check.
            Messages = new List<string>();
        }
        public bool Success { get; set; }
        public List<string> Messages { get; set; }
    }
}
