/*
 * Loggly tag whose input value is Environment.OSVersion.VersionString, read each time it is
 * requested.
 */
using Loggly;
using System;

namespace TelmeDor.Tags
{
    public class OperatingSystemVersionTag : ComplexTag
    {
        public override string InputValue
        {
            get
            {
                return Environment.OSVersion.VersionString;
            }
        }
    }
}
