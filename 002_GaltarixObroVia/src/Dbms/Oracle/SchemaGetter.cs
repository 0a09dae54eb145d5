/*
 * Supplies Oracle SQL text to the base schema reader, which receives the connection through the
 * constructor. Each property returns one query over the current user's dictionary views, aliasing
 * columns to fixed names and filling values Oracle lacks with literals such as 'USERS', 'N/A' and
 * TRUNC(SYSDATE).
 */
using System.Data.OleDb;
using Galtarix.IObroVia;
using ACLog;

namespace Galtarix.ObroVia.Dbms.Oracle
{
internal class SchemaGetter : Galtarix.ObroVia.SchemaGetter
{
	// Constructor
	internal SchemaGetter(Connection oConnection)
		:base(oConnection)
	{
	}

	protected override string SqlSelectFKs
	{
		//ADO SqlCommand to return a list of information about {foreign key}*
		//The order by clause is there to get the information previously passed into the adSchemaForeignKeys parameter
		get
		{
			// The referencing and referenced key columns are paired by equal position, so a
			// two-column foreign key yields two rows in position order. update_rule is always 'NO
			// ACTION'; only delete_rule comes from the dictionary.
			return
				"SELECT uc.constraint_Name fk_Name,uc.table_Name fkTable_Name,ucc.column_Name fkColumn_Name,uccr.table_Name pkTable_Name,uccr.column_Name pkColumn_Name,'NO ACTION' update_rule,uc.delete_rule FROM User_Constraints uc,user_cons_columns ucc,user_cons_columns uccr WHERE uc.constraint_Name NOT LIKE '%=%' AND uc.status='ENABLED' AND uc.constraint_Type='R' AND uc.constraint_Name=ucc.constraint_Name AND uc.r_constraint_Name=uccr.constraint_Name AND ucc.position=uccr.position ORDER BY uc.constraint_Name, ucc.position";
		}
	}

	protected override string SqlSelectTables
	{
		//ADO SqlCommand to return a list of information about {catalog}.{schema}.{table}*
		get
		{
			// Tables report their tablespace as catalog, while views get 'USERS'. date_created is
			// today's date rather than the real creation date, and schema_ver is always 1. The
			// ORDER BY covers the whole UNION ALL, so TABLE rows come before VIEW rows.
			return

				//Tables
				"SELECT tablespace_name catalog,SYS_CONTEXT('USERENV','CURRENT_USER') table_schema,table_name,'TABLE' table_type,TRUNC(SYSDATE) date_created,1 schema_ver FROM user_tables " +
				"UNION ALL " +
				//Views
				"SELECT 'USERS' catalog,SYS_CONTEXT('USERENV','CURRENT_USER') table_schema,view_name table_name,'VIEW' table_type,TRUNC(SYSDATE) date_created,1 schema_ver FROM user_views " +
				"ORDER BY table_type, table_name";
		}
	}

	protected override string SqlSelectColumns
	{
		//ADO SqlCommand to return a list of information about {catalog}.{schema}.{table}.{column}*
		get
		{
			// character_octet_length takes the first matching WHEN: VARCHAR and VARCHAR2 give
			// data_length+2, CHAR gives data_length, date or time types give 8, and other types
			// are sized by data_length. For example, a NUMBER with data_length 22 gives 8, and one
			// with data_length 3 gives 2. numeric_precision falls back to data_length when
			// data_precision is null.
			return "SELECT 'USERS' table_catalog,SYS_CONTEXT('USERENV','CURRENT_USER') table_schema,table_name,column_name,column_id ordinal_position,data_default column_default,nullable is_nullable,data_type,CASE WHEN data_type LIKE '%CHAR%' THEN data_length ELSE NULL END character_maximum_length,data_scale numeric_scale,NVL(data_precision,data_length) numeric_precision,CASE WHEN data_type='VARCHAR' THEN data_length+2 WHEN data_type='VARCHAR2' THEN data_length+2 WHEN data_type='CHAR' THEN data_length WHEN data_type LIKE '%DATE%' OR data_type LIKE '%TIME%' THEN 8 WHEN data_length>9 THEN 8 WHEN data_length>4 THEN 4 WHEN data_length>2 THEN 2 ELSE 1 END character_octet_length,'N/A' character_set_catalog,'N/A' character_set_schema,'N/A' character_set_name,'N/A' collation_catalog,'N/A' collation_schema,'N/A' collation_name,'N/A' domain_catalog,'N/A' domain_schema,'N/A' domain_name FROM user_tab_columns WHERE table_name NOT LIKE '%=%' ORDER BY table_name, column_id";
		}
	}

	protected override string SqlSelectPrimaryKeys
	{
		get
		{
			// Rows are sorted by table only, so the columns of a key come back unordered;
			// ordinal_position carries each column's position.
			return "SELECT 'USERS' table_catalog,SYS_CONTEXT('USERENV','CURRENT_USER') table_schema,ac.table_name,ac.constraint_name pk_name,acc.column_name,acc.position ordinal_position FROM user_constraints ac,user_cons_columns acc WHERE ac.constraint_type='P' AND ac.table_name NOT LIKE '%=%' AND ac.constraint_name=acc.constraint_name ORDER BY ac.table_name";
		}
	}

	protected override string SqlSelectIndices
	{
		get
		{
			// primary_key is 'FALSE' for NONUNIQUE indexes and 'See Constraints' otherwise.
			// clustered is 'TRUE' for any non-zero clustering_factor. fill_factor is 100 minus
			// pct_free, so pct_free 10 gives 90. UNIQUE and NUMBER are quoted because they are
			// reserved words.
			return "SELECT 'USERS' table_catalog,SYS_CONTEXT('USERENV','CURRENT_USER') table_schema,ai.table_name,'USERS' index_catalog,ai.index_name,ai.index_type,SYS_CONTEXT('USERENV','CURRENT_USER') index_schema,DECODE(ai.uniqueness, 'NONUNIQUE','FALSE', 'See Constraints') primary_key,aic.column_name,DECODE(ai.uniqueness, 'NONUNIQUE','FALSE', 'TRUE') \"UNIQUE\",DECODE(ai.clustering_factor, 0,'FALSE', 'TRUE') clustered,100-ai.pct_free fill_factor,aic.column_position ordinal_position,aic.column_position \"NUMBER\" FROM user_indexes ai,user_ind_columns aic WHERE ai.index_name=aic.index_name ORDER BY ai.table_name, ai.index_name";
		}
	}

	protected override string SqlSelectStoredProcedures 
	{ 
		//ADO SqlCommand to return a list of information about {catalog}.{schema}.{stored procedure}*
		get
		{
			// routine_definition is 'N/A', and both dates are today's date.
			return "SELECT 'USERS' specific_catalog,SYS_CONTEXT('USERENV','CURRENT_USER') specific_schema,object_name specific_name,'N/A' routine_definition,TRUNC(SYSDATE) created,TRUNC(SYSDATE) last_altered FROM user_procedures ORDER BY object_name";
		}
	}

	protected override string SqlSelectParemeters
	{
		//ADO SqlCommand to return a list of information about {catalog}.{schema}.{stored procedure}.{parameter}*
		get
		{
			// IN/OUT is renamed INOUT. is_result is 'TRUE' for every mode except IN. Lengths,
			// scale and precision are fixed constants. Arguments are matched to procedures by
			// object_name alone.
			return "SELECT 'USERS' specific_catalog,SYS_CONTEXT('USERENV','CURRENT_USER') specific_schema,ap.object_name specific_name,aa.argument_name parameter_name,aa.position ordinal_position,DECODE(aa.in_out, 'IN/OUT','INOUT', aa.in_out) parameter_mode,DECODE(aa.in_out, 'IN','FALSE', 'TRUE') is_result,aa.data_type,65535 character_maximum_length,22 numeric_scale,22 numeric_precision,0 character_octet_length FROM user_procedures ap,user_arguments aa WHERE ap.object_name=aa.object_name ORDER BY ap.object_name, aa.argument_name";
		}
	}
}
}
