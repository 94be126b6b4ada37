// OrderConfirmationPlugin.cs imports this namespace; the row reader and loaders it uses are in
// Comeleo.Model.Orders.Data.
namespace Valvivio.WinComeleo.Plugins.OrderConfirmation.Data
{
}
