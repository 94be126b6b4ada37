namespace Valvivio.WinComeleo.Plugins.OrderConfirmation
{
    /// <summary>
    /// The add-on that prints an order confirmation; OrderConfirmationPlugin.Create hands it out.
    /// </summary>
    public interface IOrderConfirmationPlugin : IPlugin
    {
    }
}
