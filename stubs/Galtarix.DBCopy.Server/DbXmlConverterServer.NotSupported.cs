// Stand-in for the DBCopy COM server (outside code): the members of DbXmlConverter that nothing here
// calls (see DbXmlConverterServer.cs).
using System;
using Galtarix.ACIS.IDTranslation;
using Galtarix.IKdoLib;
using Galtarix.VBA.Interop;

namespace Galtarix.DBCopy.Server
{
    public partial class DbXmlConverterServer
    {
        public void set_LogFile(ref string p0) { throw new NotSupportedException(); }
        public void set_Cancel(ref bool p0) { throw new NotSupportedException(); }
        public bool get_CopySamples() { throw new NotSupportedException(); }
        public string get_MappingFile() { throw new NotSupportedException(); }
        public void set_MappingFile(ref string p0) { throw new NotSupportedException(); }
        public void set_CopySblScripts(ref bool p0) { throw new NotSupportedException(); }
        public bool get_CopySblScripts() { throw new NotSupportedException(); }
        public void set_AllowReleaseScripts(ref bool p0) { throw new NotSupportedException(); }
        public bool get_AllowReleaseScripts() { throw new NotSupportedException(); }
        public void set_IncrementCounters(ref bool p0) { throw new NotSupportedException(); }
        public bool get_IncrementCounters() { throw new NotSupportedException(); }
        public void set_ClearPubDate(ref bool p0) { throw new NotSupportedException(); }
        public bool get_ClearPubDate() { throw new NotSupportedException(); }
        public void set_SourceOcrDictionaryPath(ref string p0) { throw new NotSupportedException(); }
        public void set_DestOcrDictionaryPath(ref string p0) { throw new NotSupportedException(); }
        public clsBatchStatCache get_BatchCache() { throw new NotSupportedException(); }
        public void set_BatchCache(ref clsBatchStatCache p0) { throw new NotSupportedException(); }
        public void set_CheckConsistency(ref bool p0) { throw new NotSupportedException(); }
        public Collection DocIDs { get { throw new NotSupportedException(); } }
        public void set_DatabaseType(ref DorvolinAcDatabaseType p0) { throw new NotSupportedException(); }
        public void set_DataDefinitionType(ref DorvolinAcXmlDataDefType p0) { throw new NotSupportedException(); }
        public void set_ExportDataDefinitionFile(ref string p0) { throw new NotSupportedException(); }
        public void set_ExportDocDataDefinitionFile(ref string p0) { throw new NotSupportedException(); }
        public void ExportSetupDataDefinition(ref KdoDatabase oKdoDb, string strDefFile) { throw new NotSupportedException(); }
        public void ExportRuntimeDataDefinition(ref KdoDatabase oKdoDb, string strDefFile) { throw new NotSupportedException(); }
        public void ExportRuntimeDocDataDefinition(ref KdoDatabase oKdoDb, string strDefFile) { throw new NotSupportedException(); }
        public void ExportSetupToXml(ref KdoDatabase oKdoDb, ref string strXmlFile, ref int lPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public void ExportRuntimeToXml(ref KdoDatabase oKdoDb, string strXmlFile, ref int lPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public void ExportRuntimeBatchOnlyToXml(ref KdoDatabase oKdoDb, string strXmlFile, ref int lPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public void ExportRuntimeDocsToXml(KdoDatabase oKdoDb, string strXmlFile, ref int lPubBatchDefID, ref int lBatchID, int lFirstDoc = -1, int lLastDoc = -1) { throw new NotSupportedException(); }
        public void ImportSetupFromXml(ref KdoDatabase oKdoDb, string strXmlFile, ref int lPubBatchDefID) { throw new NotSupportedException(); }
        public void ImportRuntimeFromXml(KdoDatabase oKdoDb, string strXmlFile, ref int lPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public void ImportSetupFromDb(ref KdoDatabase dbSrc, ref KdoDatabase dbDest, ref int lPubBatchDefID) { throw new NotSupportedException(); }
        public void ImportRuntimeFromDb(ref KdoDatabase dbSrc, ref KdoDatabase dbDest, ref int lPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public void ImportRuntimeDocsFromXml(KdoDatabase oKdoDb, string strXmlFile, ref int lPubBatchDefID, ref int lBatchID, int lFirstDoc = -1, int lLastDoc = -1) { throw new NotSupportedException(); }
        public void ImportRuntimeBatchOnlyFromXml(KdoDatabase oKdoDb, string strXmlFile, ref int lPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public void ImportMarkedSetupObjectsKdo(ref KdoDatabase oKdoDb) { throw new NotSupportedException(); }
        public Collection GetValidSetupObjects(ref KdoDatabase oKdoDb) { throw new NotSupportedException(); }
        public Collection GetNamesFromMdb(ref string strTable, ref KdoDatabase oKdoDb) { throw new NotSupportedException(); }
        public void AddDocID(int lDocID) { throw new NotSupportedException(); }
        public void SchemaGenerate(DorvolinSchema oSchema, string strPath) { throw new NotSupportedException(); }
        public void CleanDAODatabase(string strSrcDb, string strDestDb, ref int lPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public bool get_UseUniversalFormat() { throw new NotSupportedException(); }
        public void set_UseUniversalFormat(ref bool p0) { throw new NotSupportedException(); }
        public void ImportRuntimeFromDb2(ref KdoDatabase dbSrc, ref KdoDatabase dbDest, ref int lSrcPubBatchDefID, int lDestPubBatchDefID, ref int lBatchID) { throw new NotSupportedException(); }
        public void ImportRuntimeFromDb3(ref KdoDatabase dbSrc, ref KdoDatabase dbDest, ref int lSrcPubBatchDefID, int lDestPubBatchDefID, int lSrcBatchID, int lDestBatchID) { throw new NotSupportedException(); }
        public bool get_SaveAcisIdMap() { throw new NotSupportedException(); }
        public void set_SaveAcisIdMap(ref bool p0) { throw new NotSupportedException(); }
        public AcisMapInfoCollection GetAcisIdMapCollection() { throw new NotSupportedException(); }
        public bool RemoteSite { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        public void set_AllowCopyCustomModules(ref bool p0) { throw new NotSupportedException(); }
        public bool get_AllowCopyCustomModules() { throw new NotSupportedException(); }
    }
}
