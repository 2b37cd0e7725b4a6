/*
 * Assembly-level attribute that holds a client API version string in Version, as given to the
 * constructor.
 */
using System;

namespace Vellelia.CWSI.Domain.ClientApi.Assembly
{
    [AttributeUsage(AttributeTargets.Assembly)]
    public class ClientApiVersionAttribute : Attribute
    {
        public string Version { get; set; }

        public ClientApiVersionAttribute(string version)
        {
            Version = version;
        }
    }
}
