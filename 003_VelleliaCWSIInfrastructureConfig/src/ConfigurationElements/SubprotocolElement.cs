using System.Configuration;

namespace Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements
{
    /// <summary>
    /// One web socket subprotocol, named by its "name" attribute: the client's own choice, or one
    /// entry of the server's list.
    /// </summary>
    public class SubprotocolElement : ConfigurationElement
    {
        [ConfigurationProperty("name", IsRequired = true, IsKey = true)]
        public string Name
        {
            get { return (string) this["name"]; }
            set { this["name"] = value; }
        }
    }

    /// <summary>
    /// The server's subprotocols, keyed by name.
    /// </summary>
    [ConfigurationCollection(typeof (SubprotocolElement))]
    public class SubprotocolElementCollection : ConfigurationElementCollection
    {
        protected override ConfigurationElement CreateNewElement()
        {
            return new SubprotocolElement();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return ((SubprotocolElement) element).Name;
        }
    }
}
