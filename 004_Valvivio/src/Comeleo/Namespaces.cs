// Namespaces the project's files import without using any of their types
// (PluginsConfiguration.cs: Comeleo.Foundation; WinComeleo Orders.CalculateTotals.cs: Comeleo.Data.Services.Converter).
namespace Comeleo.Foundation
{
    internal static class NamespacePlaceholder { }
}

namespace Comeleo.Data.Services.Converter
{
    internal static class NamespacePlaceholder { }
}
