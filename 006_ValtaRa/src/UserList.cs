/*
 * Typed collection of User values that can round-trip through XML. GetXml writes a UserList
 * element with a BxDataVersion attribute, a comment and one User element per entry.
 * CreateNewFromXml parses such a string through the XML constructor, which calls ReadValues to
 * collect User elements until the closing UserList tag. Failures in either direction surface as
 * XmlSerializationException.
 */
using System;
using System.IO;
using System.Xml;
using System.Text;
using System.Collections;

using ValtaRa.Exceptions;

namespace ValtaRa
{
    /// <summary>
    /// Summary description for UserList.
    /// </summary>
    [Serializable]
    public class UserList : CollectionBase
    {
        #region Constructors
        /// <summary>
        /// Written as an attribute by WriteValues but not read back by ReadValues.
        /// </summary>
        internal const string BxDataVersion = "1.0";
        
        public UserList()
        {
            Clear();
        }

        public User this[int index] 
        {
            get { return (User) InnerList[index]; }
        }

        public int Add(User user)
        {
            return InnerList.Add(user);
        }

        /// <summary>
        /// Any ArgumentException raised while sorting is swallowed, so the list keeps whatever
        /// order Sort reached.
        /// </summary>
        public void Sort()
        {
            try
            {
                InnerList.Sort();
            }
            catch (System.ArgumentException)
            {
            }
        }

        public void CopyTo(Array array, int index)
        {
            InnerList.CopyTo(array, index);
        }

        public UserList(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }
        #endregion

        #region Input/Output
        /// <summary>
        /// Reads until a closing element named after this type or until the input ends. Only User
        /// elements are collected, each taken from its attributes while the reader stays on that
        /// element.
        /// </summary>
        internal void ReadValues(XmlTextReader xmlRd)
        {
            while (xmlRd.Read())
            {
                if (xmlRd.NodeType == XmlNodeType.Element)
                {
                    if (xmlRd.Name == typeof(User).Name)
                    {
                        User u = new User(xmlRd);
                        Add(u);
                        continue;
                    }
                }
                else if (xmlRd.NodeType == XmlNodeType.EndElement)
                {
                    if (xmlRd.Name == this.GetType().Name)
                    {
                        break;
                    }
                }
            }
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(this.GetType().Name.ToString());
            xmlWr.WriteAttributeString("BxDataVersion", BxDataVersion);
            xmlWr.WriteComment("List of Users");
            foreach (User user in InnerList)
            {
                user.WriteValues(xmlWr);
            }
            // WriteFullEndElement forces an explicit closing tag even for an empty list, which
            // gives ReadValues the end element it stops on.
            xmlWr.WriteFullEndElement();
        }

        /// <summary>
        /// Returns the list data as an XML string.
        /// This is used when sending data over a network, or to a file,
        /// and eases future modifications.
        /// </summary>
        /// <returns></returns>
        public string GetXml()
        {
            // Any failure while writing is rethrown as XmlSerializationException with the original
            // as inner exception.
            try
            {
                StringWriterWithEncoding sw = 
                    new StringWriterWithEncoding(Encoding.UTF8);

                XmlTextWriter xmlWr = new XmlTextWriter(sw);
                XmlHelpers.InitializeXmlTextWriter(xmlWr);

                WriteValues(xmlWr);
                return sw.ToString();
            }
            catch (Exception e)
            {
                throw new XmlSerializationException("Xml serialization failed.", e);
            }
        }

        /// <summary>
        /// Creates a new UserList from an XML string.
        /// This is used when sending data over a network, or to a file,
        /// and eases future modifications.
        /// </summary>
        /// <param name="sXML"></param>
        /// <returns></returns>
        public static UserList CreateNewFromXml(string sXML)
        {
            XmlTextReader xmlRd = null;
            
            try
            {
                StringReader sr = new StringReader(sXML);
                xmlRd = new XmlTextReader(sr);
                // DTDs are rejected and no external resources are resolved while this string is
                // parsed.
                xmlRd.DtdProcessing = DtdProcessing.Prohibit;
                xmlRd.XmlResolver = null;
                UserList c = new UserList(xmlRd);
                xmlRd.Close();
                sr.Close();
                
                return c;
            }
            catch (Exception e)
            {
                throw new XmlSerializationException("Xml deserialization failed.", e);
            }
        }
        #endregion
    }
}
