/*
 * Loggly tag reporting the installed .NET Framework version from the 32-bit view of the local
 * machine registry. It first tries the Release value under v4\Full and maps it to a version with
 * CheckFor45PlusVersion. When that key or value is absent, it walks the older NDP version keys
 * instead. Any exception along the way turns the whole value into an empty string.
 */
using Loggly;
using Microsoft.Win32;
using System;

namespace TelmeDor.Tags
{
    public class NETVersionTag : ComplexTag
    {
        public override string InputValue
        {
            get
            {
                return GetNETVersion();
            }
        }
        private string GetNETVersion()
        {
            try
            {
                return Get45PlusFromRegistry();
            }
            catch (Exception)
            {
                return "";
            }
        }
        private static string Get45PlusFromRegistry()
        {
            // Registry32 selects the 32-bit view even in a 64-bit process, so on 64-bit Windows
            // the WOW6432Node copy of these keys is read.
            using (RegistryKey baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey("SOFTWARE\\Microsoft\\NET Framework Setup\\NDP\\v4\\Full"))
            {
                if (baseKey != null && baseKey.GetValue("Release") != null)
                {
                    // Release 461808 gives ".NET Framework Version: 4.7.2 ", with a trailing
                    // space. A non-integer value fails the cast and ends as an empty string.
                    return string.Format(".NET Framework Version: {0} ", CheckFor45PlusVersion((int)baseKey.GetValue("Release")));
                }

                return GetVersionFromRegistry();
            }
        }

        private static string GetVersionFromRegistry()
        {
            // If the NDP key is missing, ndpKey is null and GetSubKeyNames throws, which
            // GetNETVersion turns into an empty string.
            using (RegistryKey ndpKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey("SOFTWARE\\Microsoft\\NET Framework Setup\\NDP\\"))
            {
                foreach (string versionKeyName in ndpKey.GetSubKeyNames())
                {
                    // v4 is skipped because it was already tried through its Full subkey. Keys are
                    // visited in registry enumeration order, and the first one matching a rule
                    // returns, not necessarily the newest.
                    if (versionKeyName == "v4")
                    {
                        continue;
                    }

                    if (versionKeyName.StartsWith("v"))
                    {

                        // Each key opened here is disposed when its block ends.
                        using RegistryKey versionKey = ndpKey.OpenSubKey(versionKeyName);
                        // The cast throws if Version is not a string value. SP and Install go
                        // through ToString, so a numeric Install of 1 compares as "1".
                        string name = (string)versionKey.GetValue("Version", "");
                        string sp = versionKey.GetValue("SP", "").ToString();
                        string install = versionKey.GetValue("Install", "").ToString();
                        if (string.IsNullOrEmpty(install))
                        {
                            // A key with no Install value returns at once, e.g. "v3.5-3.5.1".
                            return string.Format("{0}-{1}", versionKeyName, name);
                        }
                        else
                        if (!string.IsNullOrEmpty(sp) && install == "1")
                        {
                            // Key "v3.5" with Version "3.5.1", SP "1" and Install "1" gives
                            // "v3.5-3.5.1-1".
                            return string.Format("{0}-{1}-{2}", versionKeyName, name, sp);
                        }
                        else if (String.IsNullOrEmpty(name))
                        {
                            // A key with no Version of its own is resolved through its subkeys,
                            // which report their own name rather than the parent's.
                            foreach (string subKeyName in versionKey.GetSubKeyNames())
                            {
                                using RegistryKey subKey = versionKey.OpenSubKey(subKeyName);
                                name = (string)subKey.GetValue("Version", "");
                                if (!string.IsNullOrEmpty(name))
                                {
                                    // When the subkey has no Version, SP keeps the parent's value.
                                    sp = subKey.GetValue("SP", "").ToString();
                                }

                                install = subKey.GetValue("Install", "").ToString();
                                if (string.IsNullOrEmpty(install))
                                {
                                    // Here the parent key name is reported, not the subkey name.
                                    return string.Format("{0}-{1}", versionKeyName, name);
                                }
                                else
                                if (!string.IsNullOrEmpty(sp) && install == "1")
                                {
                                    return string.Format("{0}-{1}-{2}", subKeyName, name, sp);
                                }
                                else if (install == "1")
                                {
                                    return string.Format("{0}-{1}", subKeyName, name);
                                }
                            }
                        }
                    }
                }

                // No key matched any rule.
                return "";
            }
        }
        private static string CheckFor45PlusVersion(int releaseKey)
        {
            // Thresholds run from highest down, so the first reached wins: 394806 is below 460798
            // but at least 394802, giving "4.6.2".
            if (releaseKey >= 528040)
                return "4.8 or later";
            if (releaseKey >= 461808)
                return "4.7.2";
            if (releaseKey >= 461308)
                return "4.7.1";
            if (releaseKey >= 460798)
                return "4.7";
            if (releaseKey >= 394802)
                return "4.6.2";
            if (releaseKey >= 394254)
                return "4.6.1";
            if (releaseKey >= 393295)
                return "4.6";
            if (releaseKey >= 379893)
                return "4.5.2";
            if (releaseKey >= 378675)
                return "4.5.1";
            if (releaseKey >= 378389)
                return "4.5";
            // This code should never execute. A non-null release key should mean
            // that 4.5 or later is installed.
            return "No 4.5 or later version detected";
        }
    }
}
