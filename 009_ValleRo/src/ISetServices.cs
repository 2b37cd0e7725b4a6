using ValleRo.RenleRo;

using System.Runtime.Remoting.Messaging;


using ValtaRa;

namespace ValleRo
{
    /// <summary>
    /// Service offered to Set-objet creation
    /// </summary>
    public interface ISetServices
    {
        /// <summary>
        /// Builds one set of type SetType named sSetName from the given events.
        /// </summary>
        void CreateSetByEventInfos(EventInfo[] eventInfoList, string sSetName, SetTypes SetType);
    }
}
