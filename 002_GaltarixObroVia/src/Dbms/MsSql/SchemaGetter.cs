/*
 * Supplies the SQL Server query text for each schema section; the base class runs the queries. The
 * base GetSchema opens the connection if it is closed, and DumpSchema runs the sections in a fixed
 * order: Tables, Columns, PrimaryKeys, ForeignKeys, Indexes, Stored Procedures,
 * ProcedureParameters. Each returned row becomes one "name: value" line per column, followed by a
 * blank line. A section is skipped when its query is an empty string, and every property here
 * returns a non-empty query, so all seven sections are written.
 */
using System;

namespace Galtarix.ObroVia.Dbms.MsSql
{
	internal class SchemaGetter : Galtarix.ObroVia.SchemaGetter
	{
		/// <summary>
		/// The base class keeps this connection and runs every section query through it.
		/// </summary>
		internal SchemaGetter( ObroVia.Dbms.MsSql.Connection oConnection ) : base( oConnection )
		{}
		
		#region Protected Methods

		protected override string SqlSelectFKs
		{
			get
			{
				// Key_Column_Usage is joined twice: kcu gives the foreign key's own columns, and
				// kcup gives the columns of the unique or primary constraint it references. The
				// two are paired on ordinal_Position, so a two-column foreign key yields two rows,
				// at ordinals 1 and 2, each matching a referencing column with its referenced
				// column.
				return "SELECT " +
								"rc.constraint_Name AS fk_Name," +
								"kcu.table_Name AS fkTable_Name," +
								"kcu.column_Name AS fkColumn_Name," +
								"kcup.table_Name AS pkTable_Name," +
								"kcup.column_Name AS pkColumn_Name," +
								"rc.update_Rule," +
								"rc.delete_Rule " +
								"FROM " +
								"INFORMATION_SCHEMA.Referential_Constraints rc," +
								"INFORMATION_SCHEMA.Key_Column_Usage kcu," +
								"INFORMATION_SCHEMA.Key_Column_Usage kcup " +
								"WHERE " +
								"rc.constraint_Name=kcu.constraint_Name AND " +
								"rc.constraint_Schema=kcu.constraint_Schema AND " +
								"rc.unique_Constraint_Name=kcup.constraint_Name AND " +
								"rc.unique_Constraint_Schema=kcup.constraint_Schema AND " +
								"kcu.ordinal_Position=kcup.ordinal_Position " +
								"ORDER BY rc.constraint_Name, kcu.ordinal_Position";
			}
		}

		protected override string SqlSelectTables
		{
			get
			{
				// Reads sysobjects directly and keeps only user tables ('U') and views ('V'),
				// which the CASE maps to 'BASE TABLE' and 'VIEW'. The permissions() filter drops
				// objects for which the function returns 0. The two last columns are DATE_CREATED,
				// taken from crdate, and SCHEMA_VER.
				return "SELECT DISTINCT " +
						"db_name() AS TABLE_CATALOG," +
						"user_name(o.uid) AS TABLE_SCHEMA," +
						"o.name AS TABLE_NAME," +
						"CASE o.xtype " +
						"WHEN 'U' THEN 'BASE TABLE' " +
						"WHEN 'V' THEN 'VIEW' " +
						"END AS TABLE_TYPE," +
						"crdate AS DATE_CREATED, " +
						"SCHEMA_VER " +
						"FROM " +
						"sysobjects o " +
						"WHERE o.xtype IN ('U', 'V') " +
						"AND permissions(o.id) != 0 " +
						"ORDER BY TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME";
			}
		}

		protected override string SqlSelectColumns
		{
			get
			{
				// Returns more columns than the base contract needs, such as the character-set,
				// collation and domain fields; the sort order matches the base contract.
				return "SELECT " +
								"TABLE_CATALOG, " +
								"TABLE_SCHEMA, " +
								"TABLE_NAME, " +
								"COLUMN_NAME, " +
								"ORDINAL_POSITION, " +
								"COLUMN_DEFAULT, " +
								"IS_NULLABLE, " +
								"DATA_TYPE, " +
								"CHARACTER_MAXIMUM_LENGTH, " +
								"NUMERIC_SCALE, " +
								"NUMERIC_PRECISION, " +
								"CHARACTER_OCTET_LENGTH, " +
								"CHARACTER_SET_CATALOG, " +
								"CHARACTER_SET_SCHEMA, " +
								"CHARACTER_SET_NAME, " +
								"COLLATION_CATALOG, " +
								"COLLATION_SCHEMA, " +
								"COLLATION_NAME, " +
								"DOMAIN_CATALOG, " +
								"DOMAIN_SCHEMA, " +
								"DOMAIN_NAME " +
								"FROM INFORMATION_SCHEMA.COLUMNS " +
								"ORDER BY " +
								"TABLE_CATALOG, " +
								"TABLE_SCHEMA, " +
								"TABLE_NAME, " +
								"ORDINAL_POSITION";
			}
		}

		protected override string SqlSelectPrimaryKeys
		{
			get
			{
				// The two views are joined on constraint name alone, and rows are sorted by
				// CONSTRAINT_NAME within each table rather than by ORDINAL.
				return "SELECT " +
								"TC.TABLE_CATALOG, " +
								"TC.TABLE_SCHEMA, " +
								"TC.TABLE_NAME, " +
								"TC.CONSTRAINT_NAME AS PK_NAME, " +
								"KCU.COLUMN_NAME, " +
								"KCU.ORDINAL_POSITION AS ORDINAL " +
								"FROM " +
								"INFORMATION_SCHEMA.TABLE_CONSTRAINTS TC JOIN " +
								"INFORMATION_SCHEMA.KEY_COLUMN_USAGE KCU " +
								"ON TC.CONSTRAINT_NAME = KCU.CONSTRAINT_NAME " +
								"WHERE " +
								"TC.CONSTRAINT_TYPE = 'PRIMARY KEY' " +
								"ORDER BY TC.TABLE_CATALOG, TC.TABLE_SCHEMA, TC.TABLE_NAME, TC.CONSTRAINT_NAME";
									
			}
		}

		/// <summary>
		/// Only indexes that back a PK or UQ constraint are listed, because sysindexes is joined on
		/// the constraint's name and parent table. spt_values rows of type 'P' serve as a number
		/// sequence: the i.keycnt &gt;= vv.number join repeats each index once per key position,
		/// and INDEX_COL turns each position into a column name to match in syscolumns. An indid of
		/// 1 or less reports Type 1 and CLUSTERED 'TRUE'; higher indids report Type 3.
		/// ORDINAL_POSITION is the column's colid, its position in the table.
		/// </summary>
		protected override string SqlSelectIndices
		{
			// The text is one batch of three statements. SELECT INTO fills the temporary table and
			// sends no result set, so the reader gets its rows from the second SELECT, which also
			// drops rows with Number 0. The last statement drops the temporary table.
			get
			{
								// Note that the checking for uniqueness for the Clustered/Primary keys
								// returned Incorrect information in the INFORMATION_SCHEMAs so
								// the xtype was used.
				return

					"SELECT \n" +
					"\t\tDB_NAME() AS TABLE_CATALOG, \n" +
					"\t\tUSER_NAME(c_obj.uid) AS TABLE_SCHEMA, \n" +
					"\t\tt_obj.name AS TABLE_NAME, \n" +
					"\t\tDB_NAME() AS INDEX_CATALOG, \n" +
					"\t\ti.name AS INDEX_NAME, \n" +
					"\t\tcase when i.indid > 1 then 3 else 1 end AS Type, \n" +
					"\t\tUSER_NAME(c_obj.uid) AS INDEX_SCHEMA, \n" +
					"\t\tcase when c_obj.xtype = 'PK' \n" +
					"\t\t\tthen 'TRUE' else 'FALSE' end AS PRIMARY_KEY, \n" +
					"\t\tcol.name AS COLUMN_NAME, \n" +
					"\t\tcase when i.status&2 <> 2 then \n " +
					"\t\t\t'FALSE' else 'TRUE' end AS [UNIQUE], \n" +
					"\t\tcase when i.indid > 1 then 'FALSE' else 'TRUE' end \n" +
					"\t\t\tAS [CLUSTERED], \n" +
					"\t\ti.OrigFillFactor AS FILL_FACTOR, \n" +
					"\t\tcol.colid AS ORDINAL_POSITION, \n" +
					"\t\tvv.Number \n" +
					"\tINTO #TempSchema \n" +
					"\tFROM dbo.sysobjects c_obj \n" +
					"\tINNER JOIN dbo.sysobjects t_obj \n" +
					"\t\tON c_obj.parent_obj = t_obj.id \n" +
					"\tINNER JOIN dbo.sysindexes i \n" +
					"\t\tON t_obj.id = i.id AND c_obj.name = i.name \n" +
					"\tINNER JOIN master.dbo.spt_values vv \n" +
					"\t\tON i.keycnt >= vv.number \n" +
					"\tINNER JOIN dbo.syscolumns col ON t_obj.id = col.id \n" +
					"\t\t\tAND INDEX_COL(t_obj.name, i.indid, vv.number) \n" +
					"\t\t\t\t= col.name \n" +
					"\tWHERE (c_obj.xtype IN ('UQ', 'PK')) \n" +
					"\t\tAND (t_obj.xtype = 'U') AND (vv.type = 'P') \n" +
					"\tORDER BY TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, \n" +
					"\t\tINDEX_CATALOG, INDEX_NAME \n\n" +
										
					"SELECT TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, \n" +
					"\t\tINDEX_CATALOG, INDEX_NAME, Type, INDEX_SCHEMA, \n" +
					"\t\tPRIMARY_KEY, COLUMN_NAME, [UNIQUE], [CLUSTERED], \n" +
					"\t\tFILL_FACTOR, ORDINAL_POSITION \n" +
					"\tFROM #TempSchema \n" +
					"\tWHERE Number > 0 \n" +
					"\tORDER BY TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, \n" +
					"\t\tINDEX_CATALOG, INDEX_NAME \n\n" +

					"DROP TABLE #TempSchema \n";
			}
		}
		
		protected override string SqlSelectStoredProcedures
		{
			get
			{
				// Sorted by SPECIFIC_NAME only, so procedures from different schemas that share a
				// name end up next to each other.
				return "SELECT " +
								"SPECIFIC_CATALOG, " +
								"SPECIFIC_SCHEMA, " +
								"SPECIFIC_NAME, " +
								"ROUTINE_DEFINITION, " +
								"CREATED, " +
								"LAST_ALTERED " +
								"FROM INFORMATION_SCHEMA.ROUTINES " +
								"ORDER BY SPECIFIC_NAME";
			}
		}

		protected override string SqlSelectParemeters
		{
			get
			{
				// Within each procedure, parameters are sorted by PARAMETER_NAME rather than
				// ORDINAL_POSITION, so they appear in name order, not call order.
				return "SELECT " +
					"SPECIFIC_CATALOG, " +
					"SPECIFIC_SCHEMA, " +
					"SPECIFIC_NAME, " +
					"PARAMETER_NAME, " +
					"ORDINAL_POSITION, " +
					"PARAMETER_MODE, " +
					"IS_RESULT, " +
					"DATA_TYPE, " +
					"CHARACTER_MAXIMUM_LENGTH, " +
					"NUMERIC_SCALE, " +
					"NUMERIC_PRECISION, " +
					"CHARACTER_OCTET_LENGTH " +
					"FROM INFORMATION_SCHEMA.PARAMETERS " +
					"ORDER BY SPECIFIC_CATALOG, SPECIFIC_SCHEMA, SPECIFIC_NAME, PARAMETER_NAME";
			}
		}

		#endregion // Protected Methods
	}
}
