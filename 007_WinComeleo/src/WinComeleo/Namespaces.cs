// Namespaces of the program that some files import while the types they held are elsewhere now.
namespace WinComeleo.Interface { }
namespace WinComeleo.Common { }
namespace WinComeleo.Plugins.Shared { }
namespace WinComeleo.Serverconnect.WebAPI { }
namespace wincomeleoDataSetTableAdapters { }
