// Stand-in for the monitoring host's library (the host is not part of this repository).
// The parts import these host namespaces without naming a type from them; each needs one type to exist.
namespace Predator.Configuration
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.Generics.Extensions
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService.Plugins.DataContracts
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService.Plugins.ExtensionMethods
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService.Plugins.Templates
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService.Plugins.Status_Controls
{
    internal static class NamespacePlaceholder { }
}

namespace Predator.CNCService.Plugins.Standard
{
    internal static class NamespacePlaceholder { }
}
