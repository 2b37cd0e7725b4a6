/*
 * GetUserList builds a UserList by reflecting over the public static fields of User and adding the
 * value of each field whose type is User. GetAllUsers returns a new, empty list.
 */
using System;
using System.Reflection;

using ValtaRa.Exceptions;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for Users.
	/// </summary>
	[Serializable]
    public class Users
   {
        #region Public Methods
        public static UserList GetUserList()
        {
            UserList list = new UserList();
            FieldInfo[] unitsInfo = typeof(User).GetFields(
                BindingFlags.Static | BindingFlags.Public);

            for (int c = 0; c < unitsInfo.Length; c++)
            {
                if (unitsInfo[c].FieldType.Equals(typeof(User)))
                {
                    // GetValue(null) reads a static field, so no instance is needed.
                    list.Add((User)unitsInfo[c].GetValue(null));
                }
            }

            return list;
        }

        public UserList GetAllUsers()
        {
            return new UserList();
        }
        #endregion
    }
}
