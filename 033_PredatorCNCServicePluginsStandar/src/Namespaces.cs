// Namespaces of this library that the plug-ins import without naming a type from them.
namespace Predator.CNCService.Plugins.Standard_Terminals.Servers
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService.Plugins.Standard_Interfaces
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService.Plugins.Standard_GUI.Utility
{
    internal static class NamespacePlaceholder { }
}
