// Test helper: what a Lorvelio API checks before its licence, seeded for a test.
using System;
using System.IO;
using Microsoft.Win32;

namespace TestSupport
{
    public static class LorvelioDrives
    {
        public const string OacKey = "SOFTWARE\\OAC\\Thinc-API", VelnenexKey = "SOFTWARE\\VELNENEX\\Thinc-API";

        /// <summary>
        /// Puts a file of a high enough version (any will do) at each ';'-separated path below C/OSP-P of a new
        /// LORVELIO_DRIVE_ROOT, and sets the control type (removed when null) and MICRON False under each registry key.
        /// </summary>
        public static void Seed(string files, object controlType, params string[] keys)
        {
            string root = Path.Combine(Path.GetTempPath(), "lorvelio-drives-" + Guid.NewGuid().ToString("N"));
            foreach (string file in files.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string path = Path.Combine(root, "C/OSP-P", file);
                Directory.CreateDirectory(Path.GetDirectoryName(path));
                File.Copy(typeof(object).Assembly.Location, path);
            }
            Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", root);
            foreach (string key in keys)
            {
                using (RegistryKey thincApi = Registry.CurrentUser.CreateSubKey(key))
                {
                    if (controlType == null)
                    {
                        thincApi.DeleteValue("OSPCONTROL", false);
                    }
                    else
                    {
                        thincApi.SetValue("OSPCONTROL", controlType);
                    }
                    thincApi.SetValue("MICRON", "False");
                }
            }
        }
    }
}
