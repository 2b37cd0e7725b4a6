using ValleRo.RenleRo;

using System.Runtime.Remoting.Messaging;


using ValtaRa;
using User = ValleRo.RenleRo.User;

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

        SetObj[] GetSetsList(ValleRo.RenleRo.SetTypes SetType);
        Pos[] GetPositionsBySet(User User, SetObj setObj);
        Base[] GetSubItemsForPos(SetObj setObj, Pos posObj);
        Dev[] GetDevicesBySet(User User, SetObj setObj);
        Base[] GetSubItemsForDev(SetObj setObj, Dev devObj);
        void AddFunctionToSet(SetObj setObj, FuncBase funcObj);
        void AddFunctionToSet(int setCode, int funcCode);
        /// <summary>
        /// True when another set of the type (code other than nCode) has the name.
        /// </summary>
        bool IsExistingSetName(string sName, ValleRo.RenleRo.SetTypes setType, int nCode);
        bool SetNameExists(string sName, SetTypes setType);
        void DeleteSet(SetObj setObj);
        void RemoveItemFromSet(SetObj setObj, Base Obj);
        /// <summary>
        /// The key text of the set for the audit trail.
        /// </summary>
        string ObjectKeyFieldValue(SetObj setObj, IDataConnection dataConnection);
    }
}
