// Stand-in for the capture application's base utilities (outside code): the contract of a database
// engine's provider assembly (DorvolinOracle, DorvolinIbmDb2) that the database library loads by name.
using System.Data.Common;

namespace Galtarix.ASBU
{
    public interface IDataProvider
    {
        /// <summary>True when the assembly's provider is the version the library is built for.</summary>
        bool IsSupportedDataProviderVersion { get; }

        /// <summary>A new, closed connection of the engine's provider.</summary>
        DbConnection CreateConnection(string strConnectionString);
    }
}
