using System;
using System.Data;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// IDorvolinDataReader over an ADO.NET data reader; on its first row when made.
	/// </summary>
	public class DorvolinDataReader : IDorvolinDataReader
	{
		private readonly IDataReader m_oReader;
		private bool m_bHasRow;

		public DorvolinDataReader(IDataReader oReader)
		{
			m_oReader = oReader;
			m_bHasRow = oReader.Read();
		}

		public object GetFieldValue(string strFieldName)
		{
			return m_oReader[strFieldName];
		}

		public object GetFieldValue(int nField)
		{
			return m_oReader.GetValue(nField);
		}

		public bool MoveNextRow()
		{
			m_bHasRow = m_oReader.Read();
			return m_bHasRow;
		}

		public bool IsEOF()
		{
			return !m_bHasRow;
		}

		public int GetFieldCount()
		{
			return m_oReader.FieldCount;
		}

		public string GetFieldName(int nField)
		{
			return m_oReader.GetName(nField);
		}

		public void CloseReader()
		{
			m_oReader.Close();
		}

		public ObroViaDataTypeEnum GetFieldDataType(int nField)
		{
			Type oType = m_oReader.GetFieldType(nField);
			if (oType == typeof(bool)) return ObroViaDataTypeEnum.ObroViaBit;
			if (oType == typeof(byte)) return ObroViaDataTypeEnum.ObroViaInt1U;
			if (oType == typeof(short)) return ObroViaDataTypeEnum.ObroViaInt2;
			if (oType == typeof(int)) return ObroViaDataTypeEnum.ObroViaInt4;
			if (oType == typeof(long)) return ObroViaDataTypeEnum.ObroViaInt8;
			if (oType == typeof(DateTime)) return ObroViaDataTypeEnum.ObroViaTimestampDateTime;
			if (oType == typeof(float)) return ObroViaDataTypeEnum.ObroViaReal4;
			if (oType == typeof(double) || oType == typeof(decimal)) return ObroViaDataTypeEnum.ObroViaReal8;
			if (oType == typeof(Guid)) return ObroViaDataTypeEnum.OBROVIA_GUID;
			return ObroViaDataTypeEnum.ObroViaWChar;
		}
	}
}
