/*
 * Base for plugins, which receive a PluginContext once at construction and return a PluginResult
 * from Execute.
 */
namespace Valvivio.WinComeleo.Plugins
{
    public abstract class Plugin : IPlugin
    {
        /// <summary>
        /// Set only by the constructor and readonly, so Context returns the same reference
        /// throughout.
        /// </summary>
        private readonly PluginContext _context;

        public abstract PluginResult Execute();

        protected Plugin(PluginContext context)
        {
            _context = context;
        }

        protected PluginContext Context
        {
            get { return _context; }
        }
    }
}
