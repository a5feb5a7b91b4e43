/*
 * Loggly tag whose input value is the Formatter text, which ASLog builds from SybaseVersion.
 */
using Loggly;
using System;

namespace TelmeDor.Tags
{
    public class SybaseVersionTag : ComplexTag
    {
        public String Formatter { get; set; }
        public override string InputValue
        {
            get
            {
                return this.Formatter;
            }
        }
    }
}
