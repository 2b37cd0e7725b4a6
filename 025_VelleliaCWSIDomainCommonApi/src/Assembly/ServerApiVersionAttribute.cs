using System;

namespace Vellelia.CWSI.Domain.CommonApi.Assembly
{
    /// <summary>
    /// This attribute indicates that which API version the Vellelia.CWSI is using
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly)]
    public class ServerApiVersionAttribute : Attribute
    {
        /// <summary>
        /// Single byte, so versions range from 0 to 255.
        /// </summary>
        public byte Version { get; set; }

        public ServerApiVersionAttribute(byte version)
        {
            Version = version;
        }
    }
}
