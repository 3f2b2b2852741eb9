using System;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>
    /// A plug-in's settings panel as the host uses it: load a device's settings into it (with the enterprise
    /// features shown or not), ask whether the edited settings are valid, and take the final settings to save.
    /// </summary>
    public interface IConfigControl
    {
        bool LoadConfiguration(DeviceConfig config, bool enterprise);
        bool IsSettingsValid();
        DeviceConfig FinalConfiguration(DeviceConfig config);
        event EventHandler SettingsChanged;
    }
}
