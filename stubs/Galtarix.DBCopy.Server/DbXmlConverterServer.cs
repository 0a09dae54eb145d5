// Stand-in for the DBCopy COM server (outside code: a native server, not to be had), ProgId
// "DBCopy.DbXmlConverter". It implements part 003's merged DbXmlConverter on the capture stand-in's
// data file (CaptureData.cs) and does the members the Import/Export utility calls: marked setup objects
// exported to XML and imported from XML with the transfer mode (replace, skip, rename), the batch-class
// rights (user assignments) and the form types' sample pages. The other members throw NotSupportedException.
//
// Setup XML file: <DbXmlSetup> holding FieldTypes, FolderClasses, DocumentClasses and BatchClasses as the
// data file's <Setup> holds them. A batch class goes out with the document classes and folder classes it
// uses and the field types of their fields (all by name). Rights XML file:
// <BatchDefRights><BatchClass Name=""><User Name=""/>*</BatchClass>*</BatchDefRights>.
// Sample pages: the files in <ExternalFilesPath>/SamplePages/<FormType Id>/.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Xml;
using Galtarix.ACIS.IDTranslation;
using Galtarix.Capture;
using Galtarix.IKdoLib;
using Galtarix.VBA.Interop;

namespace Galtarix.DBCopy.Server
{
    [ProgId("DBCopy.DbXmlConverter")]
    public partial class DbXmlConverterServer : DbXmlConverter
    {
        private const int E_FAIL = unchecked((int)0x80004005);

        /// <summary>A table name (as callers pass it) and its collection element in a setup.</summary>
        private static readonly Dictionary<string, string> s_oTables = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "FieldType", "FieldTypes" }, { "FolderClass", "FolderClasses" },
            { "DocumentClass", "DocumentClasses" }, { "BatchClass", "BatchClasses" }
        };

        private class Mark
        {
            public string XmlFile;
            public KdoDatabase Db;
            public string Table;
            public string Name;
        }

        private KdoDatabase m_oDb;
        private DorvolinAcTransferModes m_eTransferMode = DorvolinAcTransferModes.acTransferReplace;
        private bool m_bCopySamples;
        private string m_strSourcePath;
        private string m_strDestPath;
        private Collection m_oOldNames;
        private Collection m_oBatchDefsModified = new Collection();
        private readonly List<Mark> m_oMarks = new List<Mark>();

        public void Initialize(ref KdoDatabase oKdoDb)
        {
            m_oDb = oKdoDb;
            m_oMarks.Clear();
        }

        public void set_TransferMode(ref DorvolinAcTransferModes p0) { m_eTransferMode = p0; }

        public void set_CopySamples(ref bool p0) { m_bCopySamples = p0; }

        public void set_SourceExternalFilesPath(ref string p0) { m_strSourcePath = p0; }

        public void set_DestExternalFilesPath(ref string p0) { m_strDestPath = p0; }

        /// <summary>The batch classes of the last import: new BatchDefID keyed by the name in the source.</summary>
        public Collection BatchDefsModified
        {
            get { return m_oBatchDefsModified; }
        }

        /// <summary>The batch classes renamed by the last import: the old name keyed by the new one.</summary>
        public void set_OldNameCollection(ref Collection p0) { m_oOldNames = p0; }

        public Collection get_OldNameCollection()
        {
            if (m_oOldNames == null)
                m_oOldNames = new Collection();
            return m_oOldNames;
        }

        public void MarkXmlSetupObject(ref string strXmlFile, ref string strTable, ref string strName)
        {
            m_oMarks.Add(new Mark { XmlFile = strXmlFile, Table = TableOf(strTable), Name = strName });
        }

        public void MarkMdbSetupObject(ref KdoDatabase oKdoDb, ref string strTable, ref string strName)
        {
            m_oMarks.Add(new Mark { Db = oKdoDb ?? m_oDb, Table = TableOf(strTable), Name = strName });
        }

        public Collection GetNamesFromXml(ref string strTable, ref string strXmlFile, ref KdoDatabase dbSrc)
        {
            string strItem = TableOf(strTable);
            Collection oNames = new Collection();
            foreach (XmlElement e in LoadXml(strXmlFile).DocumentElement.SelectNodes(s_oTables[strItem] + "/" + strItem))
                oNames.Add(e.GetAttribute("Name"));
            return oNames;
        }

        /// <summary>Writes the marked objects, with the classes and field types they use, to one setup XML file.</summary>
        public void ExportMarkedSetupObjects(ref string strXmlFile)
        {
            XmlDocument oOut = new XmlDocument();
            oOut.AppendChild(oOut.CreateElement("DbXmlSetup"));
            foreach (string strColl in new[] { "FieldTypes", "FolderClasses", "DocumentClasses", "BatchClasses" })
                oOut.DocumentElement.AppendChild(oOut.CreateElement(strColl));
            HashSet<string> oDone = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (Mark oMark in m_oMarks)
            {
                XmlElement oSource = SourceSetup(oMark);
                XmlElement oItem = Find(oSource, oMark.Table, oMark.Name);
                if (oItem == null)
                    throw new COMException(oMark.Table + " '" + oMark.Name + "' is not in the source", E_FAIL);
                ExportItem(oSource, oItem, oOut, oDone);
            }
            oOut.Save(strXmlFile);
            m_oMarks.Clear();
        }

        private void ExportItem(XmlElement oSource, XmlElement oItem, XmlDocument oOut, HashSet<string> oDone)
        {
            if (!oDone.Add(oItem.LocalName + "/" + oItem.GetAttribute("Name")))
                return;
            foreach (KeyValuePair<string, string> oUsed in Uses(oItem))
            {
                XmlElement oUsedItem = Find(oSource, oUsed.Key, oUsed.Value);
                if (oUsedItem != null)
                    ExportItem(oSource, oUsedItem, oOut, oDone);
            }
            XmlElement oCopy = (XmlElement)oOut.ImportNode(oItem, true);
            foreach (XmlNode oUser in oCopy.SelectNodes("User"))
                oCopy.RemoveChild(oUser);
            oOut.DocumentElement[s_oTables[oItem.LocalName]].AppendChild(oCopy);
            foreach (XmlElement oForm in oItem.SelectNodes("FormTypes/FormType"))
                CopySamples(oForm.GetAttribute("Id"), oForm.GetAttribute("Id"));
        }

        /// <summary>Imports the marked objects into the data file under the transfer mode, and saves it.</summary>
        public void ImportMarkedSetupObjects(ref KdoDatabase oKdoDb)
        {
            KdoDatabase oDb = oKdoDb ?? m_oDb;
            XmlElement oDest = CaptureData.Setup(oDb.Data);
            m_oBatchDefsModified = new Collection();
            Collection oOldNames = get_OldNameCollection();
            Dictionary<string, XmlElement> oDone = new Dictionary<string, XmlElement>(StringComparer.OrdinalIgnoreCase);
            foreach (Mark oMark in m_oMarks)
            {
                XmlElement oSource = SourceSetup(oMark);
                XmlElement oItem = Find(oSource, oMark.Table, oMark.Name);
                if (oItem == null)
                    throw new COMException(oMark.Table + " '" + oMark.Name + "' is not in " + (oMark.XmlFile ?? "the source"), E_FAIL);
                if (oDone.ContainsKey(oMark.Table + "/" + oMark.Name))
                    continue;
                XmlElement oExisting = Find(oDest, oMark.Table, oMark.Name);
                string strName = oMark.Name;
                if (oExisting != null && m_eTransferMode == DorvolinAcTransferModes.acTransferSkip)
                    continue;
                if (oExisting != null && m_eTransferMode == DorvolinAcTransferModes.acTransferRename)
                {
                    int n = 1;
                    while (Find(oDest, oMark.Table, oMark.Name + " (" + n + ")") != null)
                        n++;
                    strName = oMark.Name + " (" + n + ")";
                    oExisting = null;
                    oOldNames.Add(oMark.Name, strName);
                }
                XmlElement oNew = ImportItem(oSource, oItem, oDest, oExisting, oDone);
                oNew.SetAttribute("Name", strName);
                if (oNew.LocalName == "BatchClass" && !m_oBatchDefsModified.Contains(oMark.Name))
                    m_oBatchDefsModified.Add(XmlConvert.ToInt32(oNew.GetAttribute("Id")), oMark.Name);
            }
            oDb.Save();
            m_oMarks.Clear();
        }

        /// <summary>Copies one object into the destination (replacing oExisting when given) after the objects
        /// it uses: a used object of a name the destination holds is replaced under Replace, else kept.</summary>
        private XmlElement ImportItem(XmlElement oSource, XmlElement oItem, XmlElement oDest, XmlElement oExisting, Dictionary<string, XmlElement> oDone)
        {
            foreach (KeyValuePair<string, string> oUsed in Uses(oItem))
            {
                XmlElement oUsedItem = Find(oSource, oUsed.Key, oUsed.Value);
                if (oUsedItem == null || oDone.ContainsKey(oUsed.Key + "/" + oUsed.Value))
                    continue;
                XmlElement oHeld = Find(oDest, oUsed.Key, oUsed.Value);
                if (oHeld != null && m_eTransferMode != DorvolinAcTransferModes.acTransferReplace)
                    oDone[oUsed.Key + "/" + oUsed.Value] = oHeld;
                else
                    ImportItem(oSource, oUsedItem, oDest, oHeld, oDone);
            }
            XmlDocument oData = oDest.OwnerDocument;
            XmlElement oCopy = (XmlElement)oData.ImportNode(oItem, true);
            foreach (XmlNode oUser in oCopy.SelectNodes("User"))
                oCopy.RemoveChild(oUser);
            Dictionary<string, string> oFormIds = new Dictionary<string, string>();
            foreach (XmlElement e in oCopy.SelectNodes("descendant-or-self::*[@Id]"))
            {
                string strNewId = (e == oCopy && oExisting != null) ? oExisting.GetAttribute("Id") : CaptureData.NextId(oData).ToString();
                if (e.LocalName == "FormType")
                    oFormIds[e.GetAttribute("Id")] = strNewId;
                e.SetAttribute("Id", strNewId);
            }
            if (oExisting != null)
            {
                foreach (XmlElement oUser in oExisting.SelectNodes("User"))
                    oCopy.AppendChild(oUser.CloneNode(true));
                foreach (XmlElement oForm in oExisting.SelectNodes("FormTypes/FormType"))
                    DeleteSamples(oForm.GetAttribute("Id"));
                oExisting.ParentNode.ReplaceChild(oCopy, oExisting);
            }
            else
                CaptureData.Child(oDest, s_oTables[oItem.LocalName]).AppendChild(oCopy);
            foreach (KeyValuePair<string, string> oForm in oFormIds)
                CopySamples(oForm.Key, oForm.Value);
            oDone[oItem.LocalName + "/" + oItem.GetAttribute("Name")] = oCopy;
            return oCopy;
        }

        /// <summary>Writes the users assigned to each named batch class to a rights XML file.</summary>
        public void ExportBatchDefRights(KdoDatabase db, Collection oCollBatchDefNames, string strXmlFile)
        {
            XmlElement oSetup = CaptureData.Setup((db ?? m_oDb).Data);
            XmlDocument oOut = new XmlDocument();
            oOut.AppendChild(oOut.CreateElement("BatchDefRights"));
            foreach (object oName in oCollBatchDefNames)
            {
                XmlElement oBatch = Find(oSetup, "BatchClass", Convert.ToString(oName));
                if (oBatch == null)
                    continue;
                XmlElement oRights = (XmlElement)oOut.DocumentElement.AppendChild(oOut.CreateElement("BatchClass"));
                oRights.SetAttribute("Name", oBatch.GetAttribute("Name"));
                foreach (XmlElement oUser in oBatch.SelectNodes("User"))
                    oRights.AppendChild(oOut.ImportNode(oUser, true));
            }
            oOut.Save(strXmlFile);
        }

        /// <summary>Assigns the users of a rights XML file to the batch classes of oCollBatchDefs (BatchDefID
        /// keyed by the name in the file, as BatchDefsModified holds them); users the destination lacks are left
        /// out. Saves the data file.</summary>
        public void ImportBatchDefRights(KdoDatabase db, Collection oCollBatchDefs, string strXmlFile)
        {
            KdoDatabase oDb = db ?? m_oDb;
            XmlElement oSetup = CaptureData.Setup(oDb.Data);
            foreach (XmlElement oRights in LoadXml(strXmlFile).DocumentElement.SelectNodes("BatchClass"))
            {
                string strOldName = oRights.GetAttribute("Name");
                if (!oCollBatchDefs.Contains(strOldName))
                    continue;
                string strId = Convert.ToString(oCollBatchDefs[strOldName]);
                XmlElement oBatch = null;
                foreach (XmlElement e in oSetup.SelectNodes("BatchClasses/BatchClass"))
                    if (e.GetAttribute("Id") == strId)
                        oBatch = e;
                if (oBatch == null)
                    continue;
                foreach (XmlNode oUser in oBatch.SelectNodes("User"))
                    oBatch.RemoveChild(oUser);
                foreach (XmlElement oUser in oRights.SelectNodes("User"))
                {
                    if (Find(oSetup, "User", oUser.GetAttribute("Name")) == null)
                        continue;
                    XmlElement oAssigned = (XmlElement)oBatch.AppendChild(oDb.Data.CreateElement("User"));
                    oAssigned.SetAttribute("Name", oUser.GetAttribute("Name"));
                }
            }
            oDb.Save();
        }

        /// <summary>The objects an object uses, as (table, name): its document and folder classes and the
        /// field types of its fields.</summary>
        private static IEnumerable<KeyValuePair<string, string>> Uses(XmlElement oItem)
        {
            foreach (XmlElement e in oItem.SelectNodes("DocumentClass|FolderClass"))
                yield return new KeyValuePair<string, string>(e.LocalName, e.GetAttribute("Name"));
            foreach (XmlElement e in oItem.SelectNodes(".//Field[@FieldType!='']"))
                yield return new KeyValuePair<string, string>("FieldType", e.GetAttribute("FieldType"));
        }

        /// <summary>The object of that table and name (names compare without case), or null.</summary>
        private static XmlElement Find(XmlElement oSetup, string strTable, string strName)
        {
            return CaptureData.Named(oSetup, strTable == "User" ? "Users/User" : s_oTables[strTable] + "/" + strTable, strName);
        }

        private static string TableOf(string strTable)
        {
            foreach (string strKey in s_oTables.Keys)
                if (string.Equals(strKey, strTable, StringComparison.OrdinalIgnoreCase))
                    return strKey;
            throw new COMException("Unknown setup table '" + strTable + "'", E_FAIL);
        }

        private static XmlDocument LoadXml(string strXmlFile)
        {
            XmlDocument oDoc = new XmlDocument();
            oDoc.Load(strXmlFile);
            return oDoc;
        }

        private static XmlElement SourceSetup(Mark oMark)
        {
            return oMark.XmlFile != null ? LoadXml(oMark.XmlFile).DocumentElement : CaptureData.Setup(oMark.Db.Data);
        }

        /// <summary>Copies a form type's sample pages from the source files path to the destination's.</summary>
        private void CopySamples(string strFromId, string strToId)
        {
            if (!m_bCopySamples || string.IsNullOrEmpty(m_strSourcePath) || string.IsNullOrEmpty(m_strDestPath))
                return;
            string strFrom = Path.Combine(Path.Combine(m_strSourcePath, "SamplePages"), strFromId);
            if (!Directory.Exists(strFrom))
                return;
            string strTo = Path.Combine(Path.Combine(m_strDestPath, "SamplePages"), strToId);
            Directory.CreateDirectory(strTo);
            foreach (string strFile in Directory.GetFiles(strFrom))
                File.Copy(strFile, Path.Combine(strTo, Path.GetFileName(strFile)), true);
        }

        private void DeleteSamples(string strId)
        {
            if (!m_bCopySamples || string.IsNullOrEmpty(m_strDestPath))
                return;
            string strDir = Path.Combine(Path.Combine(m_strDestPath, "SamplePages"), strId);
            if (Directory.Exists(strDir))
                Directory.Delete(strDir, true);
        }
    }
}
