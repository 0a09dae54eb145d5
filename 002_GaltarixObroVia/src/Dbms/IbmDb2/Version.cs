/*
 * Works out which supported DB2 level a connection reaches by running catalog queries through the
 * connection's data reader. DorvolinVersion opens a closed connection, reads, and closes it again,
 * and leaves an already open connection open. ReadVersion combines the major version from
 * ReadMajorVersion with the fix pack from ReadServicePackNumber. The three read methods are
 * virtual, so a subclass can replace each query.
 */
using System;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.IbmDb2
{
    internal class Version
    {
        private IDorvolinConnection m_oConnection = null;

        internal Version ( IDorvolinConnection oConnection )
        {
            this.m_oConnection = oConnection;
        }

        internal DorvolinVersionEnum DorvolinVersion
        {
            get
            {
                DorvolinVersionEnum eDorvolinVersion = DorvolinVersionEnum.DORVOLIN_VERSION_Unknown;

                bool bOpenedConn = this.m_oConnection.IsOpen();
                if ( !bOpenedConn )
                {
                    // Open runs outside the try, so a failed open raises without calling Close;
                    // once open, the finally closes the connection even if a query throws.
                    this.m_oConnection.Open();
                    try
                    {
                        eDorvolinVersion = ReadVersion();
                    }
                    finally
                    {
                        this.m_oConnection.Close();
                    }
                }
                else
                {
                    eDorvolinVersion = ReadVersion();
                }

                return eDorvolinVersion;
            }
        }

        /// <summary>
        /// A major of 901 with fix pack 2 or higher, or any major above 901, gives the Fixpak2
        /// level; 901 with fix pack 0 or 1, or any lower major, stays Unknown.
        /// </summary>
        protected virtual DorvolinVersionEnum ReadVersion()
        {
            const int nMajorVersionV91 = 901;

            DorvolinVersionEnum eDorvolinVersion = DorvolinVersionEnum.DORVOLIN_VERSION_Unknown;

            int nMajorVersion = ReadMajorVersion();
            if (nMajorVersion == nMajorVersionV91)
            {
                int nServicePackNum = ReadServicePackNumber();
                if (nServicePackNum >= 2)
                {
                    eDorvolinVersion = DorvolinVersionEnum.DORVOLIN_VERSION_IbmDb2V91Fixpak2;
                }
            }
            else if (nMajorVersion > nMajorVersionV91)
            {
                eDorvolinVersion = DorvolinVersionEnum.DORVOLIN_VERSION_IbmDb2V91Fixpak2;
            }

            return eDorvolinVersion;
        }

        protected virtual int ReadMajorVersion()
        {
            int nVersion = 0;
            IDorvolinDataReader oDBReader = this.m_oConnection.GetDataReader( "SELECT MAX( VersionNumber ) FROM SysIBM.SysVersions;" );
            if ( !oDBReader.IsEOF() )
            {
                // Integer division drops the last four digits, e.g. 9010500 / 10000 = 901; the
                // unboxing cast throws if the field value is not a boxed int.
                nVersion = ( ((int) oDBReader.GetFieldValue( 0 ) ) / 10000 );
            }
            oDBReader.CloseReader();
            return nVersion;
        }

        protected virtual int ReadServicePackNumber()
        {
            int nFixPackNumber = 0;
            IDorvolinDataReader oDBReader = this.m_oConnection.GetDataReader( "SELECT MAX( FIXPACK_NUM ) FROM SysIbmAdm.Env_Inst_Info;" );
            if ( !oDBReader.IsEOF() )
            {
                // Read only when the major is exactly 901, since every other major is decided
                // without it.
                nFixPackNumber = ((int) oDBReader.GetFieldValue( 0 ) );
            }
            oDBReader.CloseReader();
            return nFixPackNumber;
        }
    }
}
