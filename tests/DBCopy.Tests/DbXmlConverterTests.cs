// Part 003: the DBCopy server reached through the merged DbXmlConverter declaration, as the Import/Export
// utility reaches it: export of marked batch classes to XML and their import under the rename mode.
// The test works on its own copies of the example's two data files.
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Xml;
using Galtarix.Capture;
using Galtarix.IKdoLib;
using Galtarix.VBA.Interop;
using Xunit;
using Interaction = Microsoft.VisualBasic.Interaction;

namespace Galtarix.DBCopy.Tests
{
    public class DbXmlConverterTests : IDisposable
    {
        private readonly string m_strDir = Path.Combine(Path.GetTempPath(), "dbcopy-" + Guid.NewGuid().ToString("N"));
        private readonly string m_strSetupXml, m_strRightsXml;
        private string m_strTable = "BatchClass";

        public DbXmlConverterTests()
        {
            Directory.CreateDirectory(Path.Combine(m_strDir, "transfer"));
            string strBase = AppDomain.CurrentDomain.BaseDirectory;
            File.Copy(Path.Combine(strBase, "Source.xml"), Path.Combine(m_strDir, "Source.xml"));
            File.Copy(Path.Combine(strBase, "Dest.xml"), Path.Combine(m_strDir, "Dest.xml"));
            m_strSetupXml = Path.Combine(m_strDir, "transfer", "Setup.xml");
            m_strRightsXml = Path.Combine(m_strDir, "transfer", "Rights.xml");
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable(CaptureData.PathVariable, null);
            Directory.Delete(m_strDir, true);
        }

        private KdoDatabase Open(string strFile)
        {
            Environment.SetEnvironmentVariable(CaptureData.PathVariable, Path.Combine(m_strDir, strFile));
            return new KdoDatabase();
        }

        private static DbXmlConverter Converter()
        {
            return (DbXmlConverter)Interaction.CreateObject("DBCopy.DbXmlConverter");
        }

        private void Export(params string[] strNames)
        {
            KdoDatabase oDb = Open("Source.xml");
            DbXmlConverter oConv = Converter();
            oConv.Initialize(ref oDb);
            bool bTrue = true;
            string strFrom = Path.Combine(m_strDir, "Server"), strTo = Path.Combine(m_strDir, "transfer");
            oConv.set_CopySamples(ref bTrue);
            oConv.set_SourceExternalFilesPath(ref strFrom);
            oConv.set_DestExternalFilesPath(ref strTo);
            Collection oNames = new Collection();
            foreach (string strName in strNames)
            {
                string s = strName;
                oNames.Add(s);
                oConv.MarkMdbSetupObject(ref oDb, ref m_strTable, ref s);
            }
            string strXml = m_strSetupXml;
            oConv.ExportMarkedSetupObjects(ref strXml);
            oConv.ExportBatchDefRights(oDb, oNames, m_strRightsXml);
        }

        private DbXmlConverter Import(DorvolinAcTransferModes eMode, params string[] strNames)
        {
            KdoDatabase oDb = Open("Dest.xml");
            DbXmlConverter oConv = Converter();
            oConv.Initialize(ref oDb);
            oConv.set_TransferMode(ref eMode);
            bool bTrue = true;
            string strFrom = Path.Combine(m_strDir, "transfer"), strTo = Path.Combine(m_strDir, "DestServer");
            oConv.set_CopySamples(ref bTrue);
            oConv.set_SourceExternalFilesPath(ref strFrom);
            oConv.set_DestExternalFilesPath(ref strTo);
            string strXml = m_strSetupXml;
            foreach (string strName in strNames)
            {
                string s = strName;
                oConv.MarkXmlSetupObject(ref strXml, ref m_strTable, ref s);
            }
            oConv.ImportMarkedSetupObjects(ref oDb);
            return oConv;
        }

        private XmlElement Saved(string strPath)
        {
            XmlDocument oDoc = new XmlDocument();
            oDoc.Load(Path.Combine(m_strDir, "Dest.xml"));
            return (XmlElement)CaptureData.Setup(oDoc).SelectSingleNode(strPath);
        }

        [Fact]
        public void RenameImportsAClashingBatchClassUnderANewNameAndSavesTheDataFile()
        {
            Export("Invoices", "Orders");
            KdoDatabase oNoDb = null;
            string strXml = m_strSetupXml;
            Assert.Equal(2, Converter().GetNamesFromXml(ref m_strTable, ref strXml, ref oNoDb).Count);
            DbXmlConverter oConv = Import(DorvolinAcTransferModes.acTransferRename, "Invoices", "Orders");

            XmlElement oRenamed = Saved("BatchClasses/BatchClass[@Name='Invoices (1)']");
            Assert.Equal("Incoming invoices", oRenamed.GetAttribute("Description"));
            Assert.Equal("Invoices", oConv.get_OldNameCollection()["Invoices (1)"]);
            Assert.Equal(oRenamed.GetAttribute("Id"), oConv.BatchDefsModified["Invoices"].ToString());
            Assert.Equal("Invoices kept here", Saved("BatchClasses/BatchClass[@Id='5']").GetAttribute("Description"));
            Assert.Equal("Invoices kept here", Saved("BatchClasses/BatchClass[@Name='Invoices']").GetAttribute("Description"));
            Assert.Equal(oConv.BatchDefsModified["Orders"].ToString(), Saved("BatchClasses/BatchClass[@Name='Orders']").GetAttribute("Id"));
            Assert.NotNull(Saved("FolderClasses/FolderClass[@Name='Customer']"));
            Assert.Equal(1, CaptureData.Setup(Open("Dest.xml").Data).SelectNodes("DocumentClasses/DocumentClass[@Name='Invoice']").Count);
        }
    }
}
