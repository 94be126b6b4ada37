/*
 * Holds offline printing settings: an image path pattern and confirmation configurations.
 */
using Comeleo.Ordering.Configuration;

namespace Valvivio.WinComeleo.Plugins.Configuration
{
    public class OfflinePrintingConfiguration
    {
        public string ImagePathPattern { get; set; }
        public ConfirmationConfigurationCollection ConfirmationConfigurations { get; set; }
    }
}
