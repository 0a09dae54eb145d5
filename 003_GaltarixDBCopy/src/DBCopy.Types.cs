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

    /// <summary>The kind of database the converter works on (its values are the server's; none is used here).</summary>
    public enum DorvolinAcDatabaseType
    {
    }

    /// <summary>How an exported XML file's data definition is written (its values are the server's; none is used here).</summary>
    public enum DorvolinAcXmlDataDefType
    {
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
