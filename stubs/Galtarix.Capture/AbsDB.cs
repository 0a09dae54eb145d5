// Stand-in for the capture application's admin database objects (outside code): Galtarix.AbsDB,
// over the capture stand-in's data file (CaptureData.cs). Every class here is partial: the parts'
// callers need different members of the same objects, kept in files of their own beside this one.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Xml;
using Galtarix.Capture;

namespace Galtarix.AbsDB
{
    public enum AbsCollType
    {
        ABS_COLL_ALL = 1,
        abs_AdminSemaphoreCollection = 2
    }

    /// <summary>A read-only collection of setup objects, 1-based like the COM collections.</summary>
    public class AbsColl<T> : IEnumerable
    {
        protected readonly List<T> m_oItems;

        public AbsColl(IEnumerable<T> oItems)
        {
            m_oItems = new List<T>(oItems);
        }

        public int Count
        {
            get { return m_oItems.Count; }
        }

        public T this[int nIndex]
        {
            get { return m_oItems[nIndex - 1]; }
        }

        public IEnumerator GetEnumerator()
        {
            return m_oItems.GetEnumerator();
        }

        internal static IEnumerable<T> Of(XmlNodeList oNodes, Func<XmlElement, T> fnMake)
        {
            foreach (XmlElement e in oNodes)
                yield return fnMake(e);
        }
    }

    /// <summary>A setup object: one element of the data file.</summary>
    public abstract class AbsObject
    {
        public readonly XmlElement Element;

        protected AbsObject(XmlElement oElement)
        {
            Element = oElement;
        }

        protected int Id
        {
            get { return XmlConvert.ToInt32(Element.GetAttribute("Id")); }
        }

        public string Name
        {
            get { return Element.GetAttribute("Name"); }
        }

        /// <summary>The setup element of the data file that holds this object.</summary>
        protected XmlElement Setup
        {
            get { return CaptureData.Setup(Element.OwnerDocument); }
        }
    }

    public partial class AbsBatchDef : AbsObject
    {
        public AbsBatchDef(XmlElement oElement) : base(oElement) { }

        public int BatchDefID
        {
            get { return Id; }
        }

        public AbsDocumentDefColl GetDocumentDefColl(int nFlags, AbsCollType eType)
        {
            List<AbsDocumentDef> oDefs = new List<AbsDocumentDef>();
            foreach (XmlElement oDef in UsedClasses("DocumentClass", "DocumentClasses/DocumentClass"))
                oDefs.Add(new AbsDocumentDef(oDef));
            return new AbsDocumentDefColl(oDefs);
        }

        public AbsFolderDefColl GetFolderDefColl(int nFlags, AbsCollType eType)
        {
            List<AbsFolderDef> oDefs = new List<AbsFolderDef>();
            foreach (XmlElement oDef in UsedClasses("FolderClass", "FolderClasses/FolderClass"))
                oDefs.Add(new AbsFolderDef(oDef));
            return new AbsFolderDefColl(oDefs);
        }

        /// <summary>The setup's classes that the batch class names in its strRef children (by exact name), in their order.</summary>
        private IEnumerable<XmlElement> UsedClasses(string strRef, string strSetupPath)
        {
            foreach (XmlElement e in Element.SelectNodes(strRef))
            {
                XmlElement oDef = (XmlElement)Setup.SelectSingleNode(strSetupPath + "[@Name=" + Quote(e.GetAttribute("Name")) + "]");
                if (oDef != null)
                    yield return oDef;
            }
        }

        /// <summary>An XPath string literal of the value.</summary>
        internal static string Quote(string strValue)
        {
            if (!strValue.Contains("'"))
                return "'" + strValue + "'";
            return "concat('" + strValue.Replace("'", "', \"'\", '") + "')";
        }
    }

    public partial class AbsBatchDefColl : AbsColl<AbsBatchDef>
    {
        public AbsBatchDefColl(IEnumerable<AbsBatchDef> oItems) : base(oItems) { }
    }

    public partial class AbsDocumentDef : AbsObject
    {
        public AbsDocumentDef(XmlElement oElement) : base(oElement) { }

        public int DocDefID
        {
            get { return Id; }
        }
    }

    public partial class AbsDocumentDefColl : AbsColl<AbsDocumentDef>
    {
        public AbsDocumentDefColl(IEnumerable<AbsDocumentDef> oItems) : base(oItems) { }
    }

    public partial class AbsFolderDef : AbsObject
    {
        public AbsFolderDef(XmlElement oElement) : base(oElement) { }

        public int FolderDefID
        {
            get { return Id; }
        }
    }

    public partial class AbsFolderDefColl : AbsColl<AbsFolderDef>
    {
        public AbsFolderDefColl(IEnumerable<AbsFolderDef> oItems) : base(oItems) { }
    }

    /// <summary>A field type (FieldTypes/FieldType).</summary>
    public partial class AbsFieldDef : AbsObject
    {
        public AbsFieldDef(XmlElement oElement) : base(oElement) { }

        public int FieldDefID
        {
            get { return Id; }
        }

        /// <summary>The data type number.</summary>
        public int Type
        {
            get { return XmlConvert.ToInt32(Element.GetAttribute("Type")); }
        }
    }

    public partial class AbsFieldDefColl : AbsColl<AbsFieldDef>
    {
        public AbsFieldDefColl(IEnumerable<AbsFieldDef> oItems) : base(oItems) { }
    }

    /// <summary>An administration session over the data file as it stood when the session began.</summary>
    public partial class AbsAdminSession
    {
        protected XmlDocument m_oData;

        public AbsAdminSession()
        {
            m_oData = CaptureData.Load();
        }

        public XmlDocument Data
        {
            get { return m_oData; }
        }

        public AbsBatchDefColl GetBatchDefColl(int nFlags, AbsCollType eType)
        {
            return new AbsBatchDefColl(AbsColl<AbsBatchDef>.Of(
                CaptureData.Setup(m_oData).SelectNodes("BatchClasses/BatchClass"), e => new AbsBatchDef(e)));
        }

        public AbsFieldDefColl GetFieldDefColl(int nFlags, AbsCollType eType)
        {
            return new AbsFieldDefColl(AbsColl<AbsFieldDef>.Of(
                CaptureData.Setup(m_oData).SelectNodes("FieldTypes/FieldType"), e => new AbsFieldDef(e)));
        }
    }
}
