/*
 * Loggly tag whose input value is the PlatformID name from Environment.OSVersion, such as Win32NT.
 */
using Loggly;
using System;

namespace TelmeDor.Tags
{
    public class OperatingSystemPlatformTag : ComplexTag
    {
        public override string InputValue
        {
            get
            {
                return Environment.OSVersion.Platform.ToString();
            }
        }
    }
}
