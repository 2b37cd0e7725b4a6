/*
 * Value type holding a single user ID string, which can be copied from another User and read or
 * written as a User element whose UserID attribute carries the ID.
 */
using System;
using System.Xml;

namespace ValtaRa
{
    /// <summary>
    /// Summary description for User.
    /// </summary>
    [Serializable]
    public struct User : IComparable
    {
        #region Member Variables
        private string _userID;
        #endregion

        #region Constructors
        public User(string userID)
        {
            _userID = userID;
        }

        public User(User mu) :
            this(mu.UserID)
        {
        }
        #endregion

        #region Properties
        public string UserID
        {
            get { return this._userID; }
            set { this._userID = value; }
        }
        #endregion

        #region IComparable
        public int CompareTo(object x)
        {
            return -1;
        }

        public override int GetHashCode()
        {            
            return 0; 
        }

        public override bool Equals(object obj)
        {
            return false;
        }
        #endregion

        #region Input/Output
        public User(XmlTextReader xmlRd)
        {
            // Reads only the UserID attribute of the current element without moving the reader; a
            // missing attribute gives null.
            _userID = xmlRd.GetAttribute("UserID");
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(this.GetType().Name.ToString());
            // The ID is written as an attribute of an otherwise empty element, matching what the
            // XML constructor reads.
            xmlWr.WriteAttributeString("UserID", _userID);
            xmlWr.WriteEndElement();
        }
        #endregion
    }
}
