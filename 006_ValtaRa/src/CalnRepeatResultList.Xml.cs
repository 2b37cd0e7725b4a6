using System.Xml;

namespace ValtaRa;

/// <summary>
/// XML reading and writing of the repeat list, in the form its siblings (CalnProcsList,
/// EventResultsList) use: the list element carries BxDataVersion and holds one CalnRepeatResult
/// element per repeat.
/// </summary>
public partial class CalnRepeatResultList
{
    internal void ReadValues(XmlTextReader xmlRd)
    {
        while (xmlRd.Read())
        {
            if (xmlRd.NodeType == XmlNodeType.Element)
            {
                if (xmlRd.Name == typeof(CalnRepeatResult).Name)
                {
                    Add(new CalnRepeatResult(xmlRd, eventResult));
                }
            }
            else if (xmlRd.NodeType == XmlNodeType.EndElement && xmlRd.Name == GetType().Name)
            {
                break;
            }
        }
    }

    internal void WriteValues(XmlTextWriter xmlWr)
    {
        xmlWr.WriteStartElement(GetType().Name);
        xmlWr.WriteAttributeString("BxDataVersion", BxDataVersion);
        foreach (CalnRepeatResult repeat in InnerList)
        {
            repeat.WriteValues(xmlWr);
        }
        xmlWr.WriteEndElement();
    }
}
