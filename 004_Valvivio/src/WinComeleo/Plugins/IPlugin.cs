/*
 * Plugin contract: Execute takes no arguments and reports through PluginResult; PluginContext
 * carries a configuration file path.
 */
namespace Valvivio.WinComeleo.Plugins
{
    public sealed class PluginContext
    {
        public string ConfigurationFile { get; set; }
    }

    public interface IPlugin
    {
        PluginResult Execute();
    }
}
