/*
 * Top-level plugin settings on the generic SerializableObject base, nesting the offline printing
 * settings.
 */
using Comeleo.Foundation;
using Comeleo.Xml.Serialization;

namespace Valvivio.WinComeleo.Plugins.Configuration
{
    public class PluginsConfiguration : SerializableObject<PluginsConfiguration>
    {
        public OfflinePrintingConfiguration OfflinePrinting { get; set; }
    }
}
