/*
 * Builds an Oracle connection string from the service name, user id and password in a
 * DorvolinConfig, with pooling turned off.
 */
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.Oracle
{
    /// <summary>
    /// Builds the Oracle connection string from the configuration.
    /// </summary>
    public class ConnectionStringGenerator
    {
        private DorvolinConfig m_oConfig;

        internal ConnectionStringGenerator()
        {
            m_oConfig = new DorvolinConfig("<activation-password>");
        }

        internal ConnectionStringGenerator( IDorvolinConfig oConfig )
        {
            // The cast throws for any other IDorvolinConfig implementation, and the next line
            // overwrites Password on the caller's own object.
            m_oConfig = (DorvolinConfig)oConfig;
            m_oConfig.Password = DorvolinConfig.ActivationPassword;
        }

        internal string ConnectionString
        {
            get
            {
                // Formatted on each read, so later changes to the config show up.
                return string.Format( "Data Source={0};User Id={1};Password={2};Pooling=false;", 
                    m_oConfig.OracleServiceName, m_oConfig.OracleUserID, m_oConfig.OraclePassword );
            }
        }
    }
}
