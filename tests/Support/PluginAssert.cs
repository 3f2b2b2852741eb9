// Test helper: the check of what a plug-in's factory tells the host about it.
using Predator.CNCService.Plugins;
using Xunit;

namespace TestSupport
{
    public static class PluginAssert
    {
        /// <summary>Fails unless the factory names the plug-in <paramref name="name"/> with a 64-pixel icon; returns the information.</summary>
        public static PluginInformation Describes(IPluginFactory factory, string name)
        {
            PluginInformation info = factory.GetProtocolInformation();
            Assert.Equal(name, info.Name);
            Assert.Equal(64, info.Icon.Width);
            return info;
        }
    }
}
