// Namespaces of this assembly that the program imports (WinComeleo.cs, PositionForm.3.cs and
// PositionForm.5.cs) while the types it uses from them are elsewhere.
namespace Valvivio.WinComeleo.Plugins.Shared
{
    internal static class NamespacePlaceholder { }
}

namespace Valvivio.WinComeleo.Plugins.Shared.Util
{
    internal static class NamespacePlaceholder { }
}
