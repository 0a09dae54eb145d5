// Stand-in for the capture application's release library (outside code): Galtarix.ReleaseLib.
// ReleaseSetupData is a release script's setup: its custom properties, its links (a source, an index
// field, a batch field or a text constant, sent to a destination) and the index and batch fields it offers
// as sources. The host names an XML file that holds it; Apply writes it back:
// <ReleaseSetupData>
//   <IndexFields><Field Name=""/></IndexFields>  <BatchFields><Field Name=""/></BatchFields>
//   <CustomProperties><Property Name="" Value=""/></CustomProperties>
//   <Links><Link Source="" SourceType="TextConstant|IndexField|BatchField" Destination=""/></Links>
// </ReleaseSetupData>
// Help shows a topic of the application's help file (Help/Capture.chm in the server folder).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using Galtarix.ASBU.Configuration;

namespace Galtarix.ReleaseLib
{
    public enum LinkSourceType
    {
        TextConstant = 0,
        IndexField = 1,
        BatchField = 2
    }

    public class ReleaseSetupData
    {
        private readonly string m_strPath;
        private readonly List<string> m_IndexFields = new List<string>();
        private readonly List<string> m_BatchFields = new List<string>();

        /// <summary>Reads the setup from that file; an absent file gives an empty setup.</summary>
        public ReleaseSetupData(string strPath)
        {
            m_strPath = strPath;
            CustomProperties = new CustomProperties();
            Links = new Links();
            if (!File.Exists(strPath))
                return;
            XmlDocument doc = new XmlDocument();
            doc.Load(strPath);
            foreach (XmlElement e in doc.SelectNodes("/ReleaseSetupData/IndexFields/Field"))
                m_IndexFields.Add(e.GetAttribute("Name"));
            foreach (XmlElement e in doc.SelectNodes("/ReleaseSetupData/BatchFields/Field"))
                m_BatchFields.Add(e.GetAttribute("Name"));
            foreach (XmlElement e in doc.SelectNodes("/ReleaseSetupData/CustomProperties/Property"))
                CustomProperties[e.GetAttribute("Name")] = e.GetAttribute("Value");
            foreach (XmlElement e in doc.SelectNodes("/ReleaseSetupData/Links/Link"))
                Links.Add(e.GetAttribute("Source"),
                    (LinkSourceType)Enum.Parse(typeof(LinkSourceType), e.GetAttribute("SourceType")),
                    e.GetAttribute("Destination"));
        }

        public CustomProperties CustomProperties { get; private set; }
        public Links Links { get; private set; }

        /// <summary>The index fields of the document class that the script releases.</summary>
        public IList<string> IndexFields { get { return m_IndexFields.AsReadOnly(); } }

        /// <summary>The batch fields of the batch class.</summary>
        public IList<string> BatchFields { get { return m_BatchFields.AsReadOnly(); } }

        /// <summary>Writes the setup back to its file.</summary>
        public void Apply()
        {
            XmlDocument doc = new XmlDocument();
            XmlElement root = (XmlElement)doc.AppendChild(doc.CreateElement("ReleaseSetupData"));
            XmlElement list = (XmlElement)root.AppendChild(doc.CreateElement("IndexFields"));
            foreach (string s in m_IndexFields)
                ((XmlElement)list.AppendChild(doc.CreateElement("Field"))).SetAttribute("Name", s);
            list = (XmlElement)root.AppendChild(doc.CreateElement("BatchFields"));
            foreach (string s in m_BatchFields)
                ((XmlElement)list.AppendChild(doc.CreateElement("Field"))).SetAttribute("Name", s);
            list = (XmlElement)root.AppendChild(doc.CreateElement("CustomProperties"));
            foreach (KeyValuePair<string, string> p in CustomProperties)
            {
                XmlElement e = (XmlElement)list.AppendChild(doc.CreateElement("Property"));
                e.SetAttribute("Name", p.Key);
                e.SetAttribute("Value", p.Value);
            }
            list = (XmlElement)root.AppendChild(doc.CreateElement("Links"));
            foreach (Link l in Links)
            {
                XmlElement e = (XmlElement)list.AppendChild(doc.CreateElement("Link"));
                e.SetAttribute("Source", l.Source);
                e.SetAttribute("SourceType", l.SourceType.ToString());
                e.SetAttribute("Destination", l.Destination);
            }
            doc.Save(m_strPath);
        }
    }

    /// <summary>Named values that a release script keeps in its setup.</summary>
    public class CustomProperties : IEnumerable<KeyValuePair<string, string>>
    {
        private readonly List<KeyValuePair<string, string>> m_Items = new List<KeyValuePair<string, string>>();

        /// <summary>The value of that name; null when there is none. Setting adds or replaces it.</summary>
        public string this[string strName]
        {
            get
            {
                int i = m_Items.FindIndex(p => p.Key == strName);
                return i < 0 ? null : m_Items[i].Value;
            }
            set
            {
                int i = m_Items.FindIndex(p => p.Key == strName);
                KeyValuePair<string, string> item = new KeyValuePair<string, string>(strName, value ?? "");
                if (i < 0) m_Items.Add(item); else m_Items[i] = item;
            }
        }

        public int Count { get { return m_Items.Count; } }

        public IEnumerator<KeyValuePair<string, string>> GetEnumerator() { return m_Items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class Link
    {
        public string Source { get; set; }
        public LinkSourceType SourceType { get; set; }
        public string Destination { get; set; }
    }

    public class Links : IEnumerable<Link>
    {
        private readonly List<Link> m_Items = new List<Link>();

        public Link Add(string strSource, LinkSourceType nSourceType, string strDestination)
        {
            Link l = new Link { Source = strSource ?? "", SourceType = nSourceType, Destination = strDestination ?? "" };
            m_Items.Add(l);
            return l;
        }

        /// <summary>The link to that destination; null when there is none.</summary>
        public Link Find(string strDestination)
        {
            return m_Items.Find(l => l.Destination == strDestination);
        }

        public void Remove(string strDestination)
        {
            m_Items.RemoveAll(l => l.Destination == strDestination);
        }

        public int Count { get { return m_Items.Count; } }

        public IEnumerator<Link> GetEnumerator() { return m_Items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public static class Help
    {
        /// <summary>Opens the help topic of that id. Mono leaves ShowHelp with a HelpNavigator empty; ShowHelp with the
        /// file and a topic starts the viewer named by MONO_HELP_VIEWER (chmsee by default) on "file::/topic", or says
        /// that the help viewer could not load.</summary>
        public static void Show(int nTopicID)
        {
            System.Windows.Forms.Help.ShowHelp(null, AscentInfo.HelpFile, nTopicID.ToString());
        }
    }
}
