using System;
using System.Reflection;
using Galtarix.ASBU;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// Loads database specific data providers on demand.
	/// </summary>
	public class DataProviderLoader
	{
		#region Private Members

		private static IDataProvider sm_oOracleDataProvider = null;
		private static IDataProvider sm_oDb2DataProvider = null;

		private static object sm_oLockObject = new object();

		/// <summary>
		/// Database specific assembly name.
		/// </summary>
		private string m_strAssemblyName;
		
		internal DataProviderLoader(string strAssemblyName)
		{
			m_strAssemblyName = strAssemblyName;
		}

		#endregion // Private Members

		#region Public Properties
		
		/// <summary>
		/// Get the singleton Oracle IDataProvider.
		/// </summary>
		public static IDataProvider OracleDataProvider
		{
			get
			{
				if( null == sm_oOracleDataProvider )
				{
					lock( sm_oLockObject )
					{
						if( null == sm_oOracleDataProvider )
						{
							sm_oOracleDataProvider = GetDataProvider( "DorvolinOracle" );
						}
					}
				}
				return sm_oOracleDataProvider;
			}
		}

		/// <summary>
		/// Get the singelton DB2 IDataProvider.
		/// </summary>
		public static IDataProvider Db2DataProvider
		{
			get
			{
				if( null == sm_oDb2DataProvider )
				{
					lock( sm_oLockObject )
					{
						if( null == sm_oDb2DataProvider )
						{
							sm_oDb2DataProvider = GetDataProvider( "DorvolinIbmDb2" );
						}
					}
				}
				return sm_oDb2DataProvider;
			}
		}
		#endregion //Public Properities

		#region Protected Methods

		/// <summary>
		/// Dynamically load the IDataProvider from a database specific assembly.
		/// </summary>
		/// <returns>The database specific IDataProvider.</returns>
		protected static IDataProvider GetDataProvider (string strAssemblyName)
		{
			DataProviderLoader oLoader = new DataProviderLoader(strAssemblyName);
			return oLoader.GetDataProvider( );			
		}

		/// <summary>
		/// Dynamically load the IDataProvider from a database specific assembly.
		/// </summary>
		/// <returns>The database specific IDataProvider.</returns>
		protected IDataProvider GetDataProvider ()
		{
			IDataProvider oDataProvider = null;
			try
			{
				Assembly oAssembly = Assembly.Load( m_strAssemblyName );
				string strClassName = string.Format("Galtarix.{0}.DataProvider", m_strAssemblyName);
			
				IDataProvider oDataProviderProbe = (IDataProvider)oAssembly.CreateInstance(strClassName);
				
				// Only create an instance if the assembly has the correct DataProvider version.
				if( true == oDataProviderProbe.IsSupportedDataProviderVersion )
				{
					oDataProvider = oDataProviderProbe;
				}
			}
			catch(Exception)
			{
				// Suppress the error and just return a null DataProvider.
			}

			return oDataProvider;
		}
		#endregion
	}
}
