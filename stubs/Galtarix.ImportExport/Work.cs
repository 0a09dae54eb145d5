// Stand-in for the capture application's Import/Export utility (outside code):
// Galtarix.AscentCapture.ImportExport.Work, the list of batch classes to transfer and the transfer itself.
// Batch classes (with the classes they use, their sample pages and user assignments) go through the
// DBCopy server (part 003's DbXmlConverter, ProgId "DBCopy.DbXmlConverter"); user profiles and Capture
// Network Server profiles are copied here. The transfer folder is ImportExport/ under the source
// (import) or destination (export) directory; frmMain packs and unpacks it as a .cab with gcab.
// Transfer folder: Setup.xml, BatchDefRights.xml, UserProfiles.xml, SiteProfiles.xml, SamplePages/.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Xml;
using Galtarix.Capture;
using Galtarix.DBCopy;
using Galtarix.IKdoLib;
using Galtarix.VBA.Interop;

namespace Galtarix.AscentCapture.ImportExport
{
    public class Work
    {
        public enum TransferModes
        {
            Replace,
            Skip,
            Rename,
            EXPORT
        }

        private const string cm_strFolder = "ImportExport";
        private const string cm_strTable = "BatchClass";
        private const string cm_strSetupFile = "Setup.xml";
        private const string cm_strRightsFile = "BatchDefRights.xml";
        private const string cm_strUsersFile = "UserProfiles.xml";
        private const string cm_strSitesFile = "SiteProfiles.xml";

        private KdoDatabase m_oDatabase;
        private readonly List<string> m_oItems = new List<string>();
        private Collection m_oNewBatchDefIDs;

        public string SourceDirectory { get; set; }
        public string DestinationDirectory { get; set; }
        public bool ImportExportBatchClassData { get; set; }
        public bool ImportBatchClassAssignmentData { get; set; }
        public bool ImportExportKCNSProfile { get; set; }
        public bool ImportExportUserProfile { get; set; }
        public bool CopySamplePages { get; set; }
        public TransferModes TransferMode { get; set; }
        public TransferModes KCNSTransferMode { get; set; }

        /// <summary>Told of each step of a transfer (frmMain shows them).</summary>
        internal event Action<string> Progress;

        public void SetDatabase(KdoDatabase oDatabase)
        {
            m_oDatabase = oDatabase;
        }

        private string ExportFolder
        {
            get { return Path.Combine(DestinationDirectory, cm_strFolder); }
        }

        /// <summary>The folder an import reads: where Unpack put the .cab's files.</summary>
        internal string ImportFolder
        {
            get { return Path.Combine(SourceDirectory, cm_strFolder); }
        }

        public void ClearDestinationDirectory()
        {
            if (Directory.Exists(ExportFolder))
                Directory.Delete(ExportFolder, true);
        }

        public void CreateDestinationDirectory()
        {
            Directory.CreateDirectory(ExportFolder);
        }

        public void Add(string strBatchClass)
        {
            if (!m_oItems.Contains(strBatchClass))
                m_oItems.Add(strBatchClass);
        }

        public void RemoveAll()
        {
            m_oItems.Clear();
        }

        public int Count
        {
            get { return m_oItems.Count; }
        }

        public string Item(int nIndex)
        {
            return m_oItems[nIndex];
        }

        /// <summary>Lists the batch classes of the unpacked transfer folder.</summary>
        public void PopFromSrc()
        {
            m_oItems.Clear();
            string strXml = Path.Combine(ImportFolder, cm_strSetupFile);
            if (!File.Exists(strXml))
                return;
            string strTable = cm_strTable;
            KdoDatabase oNone = null;
            foreach (object oName in Converter().GetNamesFromXml(ref strTable, ref strXml, ref oNone))
                Add((string)oName);
        }

        public bool HaveBatchDefRights
        {
            get { return CountIn(cm_strRightsFile, "//User") > 0; }
        }

        public bool HaveKCNSProfiles
        {
            get { return CountIn(cm_strSitesFile, "//SiteProfile") > 0; }
        }

        public bool HaveUserProfiles
        {
            get { return CountIn(cm_strUsersFile, "//User") > 0; }
        }

        private int CountIn(string strFile, string strXPath)
        {
            string strPath = Path.Combine(ImportFolder, strFile);
            if (!File.Exists(strPath))
                return 0;
            XmlDocument oDoc = new XmlDocument();
            oDoc.Load(strPath);
            return oDoc.SelectNodes(strXPath).Count;
        }

        /// <summary>The id that the batch class of that name in the .cab has after the import (0: not imported).</summary>
        public int GetNewBatchDefIDFromOldName(string strOldName)
        {
            if (m_oNewBatchDefIDs == null || !m_oNewBatchDefIDs.Contains(strOldName))
                return 0;
            return Convert.ToInt32(m_oNewBatchDefIDs[strOldName]);
        }

        private static DbXmlConverter Converter()
        {
            return (DbXmlConverter)Microsoft.VisualBasic.Interaction.CreateObject("DBCopy.DbXmlConverter");
        }

        private void Tell(string strStep)
        {
            if (Progress != null)
                Progress(strStep);
        }

        /// <summary>Writes the chosen batch classes and profiles to the transfer folder.</summary>
        internal string Export()
        {
            string strFolder = ExportFolder;
            Directory.CreateDirectory(strFolder);
            if (ImportExportBatchClassData && m_oItems.Count > 0)
            {
                DbXmlConverter oConv = Converter();
                KdoDatabase oDb = m_oDatabase;
                bool bCopy = CopySamplePages;
                string strSource = SourceDirectory, strDest = strFolder, strTable = cm_strTable;
                oConv.Initialize(ref oDb);
                oConv.set_CopySamples(ref bCopy);
                oConv.set_SourceExternalFilesPath(ref strSource);
                oConv.set_DestExternalFilesPath(ref strDest);
                Collection oNames = new Collection();
                foreach (string strName in m_oItems)
                {
                    string strItem = strName;
                    Tell(strName);
                    oConv.MarkMdbSetupObject(ref oDb, ref strTable, ref strItem);
                    oNames.Add(strName);
                }
                string strXml = Path.Combine(strFolder, cm_strSetupFile);
                oConv.ExportMarkedSetupObjects(ref strXml);
                oConv.ExportBatchDefRights(oDb, oNames, Path.Combine(strFolder, cm_strRightsFile));
            }
            XmlElement oSetup = CaptureData.Setup(m_oDatabase.Data);
            if (ImportExportKCNSProfile)
                SaveElement(oSetup, "SiteProfiles", Path.Combine(strFolder, cm_strSitesFile));
            if (ImportExportUserProfile)
                SaveElement(oSetup, "Users", Path.Combine(strFolder, cm_strUsersFile));
            return strFolder;
        }

        private void SaveElement(XmlElement oSetup, string strName, string strFile)
        {
            Tell(strName);
            XmlDocument oDoc = new XmlDocument();
            oDoc.AppendChild(oDoc.ImportNode(CaptureData.Child(oSetup, strName), true));
            oDoc.Save(strFile);
        }

        /// <summary>Imports the chosen batch classes and profiles of the unpacked transfer folder.</summary>
        internal void Import(string strImageDir)
        {
            string strFolder = ImportFolder;
            m_oNewBatchDefIDs = null;
            // the profiles first: the batch class assignments name users that the import may bring
            bool bChanged = false;
            if (ImportExportKCNSProfile)
                bChanged |= Merge(Path.Combine(strFolder, cm_strSitesFile), "SiteProfiles", KCNSTransferMode == TransferModes.Replace);
            if (ImportExportUserProfile)
                bChanged |= Merge(Path.Combine(strFolder, cm_strUsersFile), "Users", false);
            if (ImportExportBatchClassData && m_oItems.Count > 0)
            {
                DbXmlConverter oConv = Converter();
                KdoDatabase oDb = m_oDatabase;
                DorvolinAcTransferModes eMode = TransferMode == TransferModes.Skip ? DorvolinAcTransferModes.acTransferSkip
                    : TransferMode == TransferModes.Rename ? DorvolinAcTransferModes.acTransferRename
                    : DorvolinAcTransferModes.acTransferReplace;
                bool bCopy = CopySamplePages;
                string strSource = strFolder, strTable = cm_strTable;
                string strDest = string.IsNullOrEmpty(strImageDir) ? DestinationDirectory : strImageDir;
                string strXml = Path.Combine(strFolder, cm_strSetupFile);
                oConv.Initialize(ref oDb);
                oConv.set_TransferMode(ref eMode);
                oConv.set_CopySamples(ref bCopy);
                oConv.set_SourceExternalFilesPath(ref strSource);
                oConv.set_DestExternalFilesPath(ref strDest);
                foreach (string strName in m_oItems)
                {
                    string strItem = strName;
                    Tell(strName);
                    oConv.MarkXmlSetupObject(ref strXml, ref strTable, ref strItem);
                }
                oConv.ImportMarkedSetupObjects(ref oDb);
                m_oNewBatchDefIDs = oConv.BatchDefsModified;
                string strRights = Path.Combine(strFolder, cm_strRightsFile);
                if (ImportBatchClassAssignmentData && File.Exists(strRights))
                    oConv.ImportBatchDefRights(oDb, m_oNewBatchDefIDs, strRights);
                m_oDatabase = oDb;
            }
            if (bChanged)
                m_oDatabase.Save();
        }

        /// <summary>Adds the profiles of the file that the data lacks (by name); the same-named ones
        /// replace those of the data when bReplace, else they are skipped.</summary>
        private bool Merge(string strFile, string strName, bool bReplace)
        {
            if (!File.Exists(strFile))
                return false;
            Tell(strName);
            XmlDocument oData = m_oDatabase.Data;
            XmlElement oTarget = CaptureData.Child(CaptureData.Setup(oData), strName);
            XmlDocument oDoc = new XmlDocument();
            oDoc.Load(strFile);
            foreach (XmlElement oProfile in oDoc.DocumentElement.SelectNodes("*"))
            {
                XmlElement oOld = null;
                foreach (XmlElement e in oTarget.SelectNodes(oProfile.Name))
                    if (e.GetAttribute("Name") == oProfile.GetAttribute("Name"))
                        oOld = e;
                if (oOld != null && !bReplace)
                    continue;
                XmlElement oNew = (XmlElement)oData.ImportNode(oProfile, true);
                if (oOld != null)
                {
                    oNew.SetAttribute("Id", oOld.GetAttribute("Id"));
                    oTarget.ReplaceChild(oNew, oOld);
                }
                else
                {
                    oNew.SetAttribute("Id", CaptureData.NextId(oData).ToString());
                    oTarget.AppendChild(oNew);
                }
            }
            return true;
        }
    }
}
