// The DBCopy server's own types that its interface declarations name.
namespace Galtarix.DBCopy
{
    using System.Runtime.InteropServices;

    /// <summary>What an import does with a setup object whose name the destination already holds.</summary>
    public enum DorvolinAcTransferModes
    {
        acTransferReplace = 0,
        acTransferSkip = 1,
        acTransferRename = 2
    }

    /// <summary>The kind of database the converter works on.</summary>
    public enum DorvolinAcDatabaseType
    {
        acDatabaseAccess = 0,
        acDatabaseSqlServer = 1,
        acDatabaseOracle = 2,
        acDatabaseDB2 = 3
    }

    /// <summary>How an exported XML file's data definition is written.</summary>
    public enum DorvolinAcXmlDataDefType
    {
        acXmlDataDefNone = 0,
        acXmlDataDefDtd = 1,
        acXmlDataDefSchema = 2
    }

    /// <summary>The server's cache of batch statistics (passed through, no members called).</summary>
    public interface clsBatchStatCache
    {
    }

    /// <summary>The events of DbXmlConverter (source interface __DbXmlConverter); it raises none that callers handle.</summary>
    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __DbXmlConverter_Event
    {
    }
}
