using System;
using System.Collections;
using System.Xml;

namespace BxLibCS
{
    /// <summary>
    /// Edits a section of a program's .config file, the form DictionarySectionHandler reads
    /// (&lt;add key=".." value=".."/&gt; under the section's element). Without a file name it is the
    /// running program's own config file. SetValues replaces the entries of one section, Save writes
    /// the file and refreshes the section, so ConfigurationManager.GetSection reads the new values.
    /// </summary>
    public class ConfigFile : IDisposable
    {
        private readonly string _fileName;
        private readonly XmlDocument _doc = new XmlDocument();
        private readonly ArrayList _changedSections = new ArrayList();

        public ConfigFile() : this(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
        {
        }

        public ConfigFile(string fileName)
        {
            _fileName = fileName;
            _doc.Load(fileName);
        }

        public string FileName
        {
            get { return _fileName; }
        }

        public void SetValues(string sectionName, IDictionary values)
        {
            XmlElement section = _doc.DocumentElement.SelectSingleNode(sectionName) as XmlElement;
            if (section == null)
                section = (XmlElement)_doc.DocumentElement.AppendChild(_doc.CreateElement(sectionName));
            section.RemoveAll();
            foreach (DictionaryEntry entry in values)
            {
                XmlElement add = _doc.CreateElement("add");
                add.SetAttribute("key", Convert.ToString(entry.Key));
                add.SetAttribute("value", Convert.ToString(entry.Value));
                section.AppendChild(add);
            }
            if (!_changedSections.Contains(sectionName))
                _changedSections.Add(sectionName);
        }

        public void Save()
        {
            _doc.Save(_fileName);
            foreach (string sectionName in _changedSections)
                System.Configuration.ConfigurationManager.RefreshSection(sectionName);
            _changedSections.Clear();
        }

        public void Dispose()
        {
        }
    }
}
