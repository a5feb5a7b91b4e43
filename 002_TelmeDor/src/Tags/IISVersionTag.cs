/*
 * Loggly tag reporting "IIS Version-" followed by the major.minor version read from the local
 * machine registry.
 */
using Loggly;
using Microsoft.Win32;
using System;

namespace TelmeDor.Tags
{
    public class IISVersionTag : ComplexTag
    {
        public override string InputValue
        {
            get
            {
                return "IIS Version-" + getIISVersion();
            }
        }
        private string getIISVersion()
        {
            try
            {
                using (var componentsKey = Registry.LocalMachine.OpenSubKey(@"Software\Microsoft\InetStp"))
                {
                    if (componentsKey != null)
                    {
                        // A missing value defaults to -1. If either is missing the result is
                        // "0.0"; major 10 and minor 0 give "10.0".
                        int majorVersion = (int)componentsKey.GetValue("MajorVersion", -1);
                        int minorVersion = (int)componentsKey.GetValue("MinorVersion", -1);

                        if (majorVersion != -1 && minorVersion != -1)
                        {
                            return new Version(majorVersion, minorVersion).ToString();
                        }
                    }

                    return new Version(0, 0).ToString();
                }
            }
            catch (Exception)
            {
                // Any exception, such as a non-integer value failing the cast, yields an empty
                // version, so the tag reads just "IIS Version-".
                return "";
            }
        }
    }
}
