// Namespaces of this assembly that the program imports (WinComeleo.cs, PositionForm.Editing.cs and
// PositionForm.LieferKW.cs) while the types it uses from them are elsewhere.
namespace Valvivio.WinComeleo.Plugins.Shared
{
    internal static class NamespacePlaceholder { }
}

namespace Valvivio.WinComeleo.Plugins.Shared.Util
{
    internal static class NamespacePlaceholder { }
}
