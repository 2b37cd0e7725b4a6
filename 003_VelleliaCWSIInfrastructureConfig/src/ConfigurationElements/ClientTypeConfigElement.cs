using System.Configuration;
using System.ComponentModel;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Infrastructure.Configuration.Utilities;

namespace Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements
{
    public class ClientTypeConfigElement : ConfigurationElement
    {
        /// <summary>
        /// Parsed regardless of case, so "undefined" maps to ClientType.Undefined. Because the
        /// attribute is required, the default never applies and a missing type fails validation.
        /// </summary>
        [ConfigurationProperty("type", IsRequired = true, DefaultValue = ClientType.Undefined)]
        [TypeConverter(typeof (CaseInsensitiveEnumConfigConverter<ClientType>))]
        public ClientType ClientType
        {
            get { return (ClientType) this["type"]; }
            set { this["type"] = value; }
        }

        [ConfigurationProperty("description", IsRequired = false)]
        public string Description
        {
            get { return (string) this["description"]; }
            set { this["description"] = value; }
        }
    }
}
