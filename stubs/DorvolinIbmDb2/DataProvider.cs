// Stand-in for the IbmDb2 engine's provider assembly (outside code). The engine's own ADO.NET provider
// can't be had here: its connections go through ODBC (System.Data.Odbc), which needs the engine's
// ODBC driver and server to open; neither is on this machine.
using System.Data.Common;
using System.Data.Odbc;
using Galtarix.ASBU;

namespace Galtarix.DorvolinIbmDb2
{
    public class DataProvider : IDataProvider
    {
        /// <summary>Built against the IDataProvider it implements: always the supported version.</summary>
        public bool IsSupportedDataProviderVersion
        {
            get { return typeof(IDataProvider).IsAssignableFrom(GetType()); }
        }

        public DbConnection CreateConnection(string strConnectionString)
        {
            return new OdbcConnection(strConnectionString);
        }
    }
}
