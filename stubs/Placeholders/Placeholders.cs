// Stand-in: namespaces of outside libraries that the program's files import but don't use
// (PostSharp's diagnostics, the LORDALIX library, the Pelvino repositories and the solrolio web
// API can't be had here). Only k<T>, which one unused helper of PositionForm creates, has a member.
namespace PostSharp.Patterns.Diagnostics { }
namespace Pelvino.WinCOMELEO.Core.Database.Repositories { }
namespace solrolioWebAPIv2 { }
namespace LORDALIX { }
namespace LORDALIX.Comeleo
{
    /// <summary>Holds one value.</summary>
    public class k<T>
    {
        public k(T value)
        {
            Value = value;
        }

        public T Value { get; private set; }
    }
}
