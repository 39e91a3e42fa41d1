using System;

/// <summary>
/// Kind of database behind the server.
/// </summary>
internal enum DatabaseKind
{
    /// <summary>Unknown database.</summary>
    Unknown,
    /// <summary>SQL Server</summary>
    SqlServer,
    /// <summary>Oracle</summary>
    Oracle,
    /// <summary>Access</summary>
    Access,
    /// <summary>MySQL</summary>
    MySql
}

namespace SqlWeb
{
	/// <summary>
	/// Apart from ProviderSpecific, which is -1, the values come from member order: Asserts is 0,
	/// Catalogs 1, Character_sets 2, Collations 3, Columns 4, and so on. Inserting or moving a
	/// member shifts every later number, so any stored or transmitted value would then point at a
	/// different schema. New members belong only at the end. In CmdTypeEnum the values are powers
	/// of two (1, 2, 4, 8) with Unspecified fixed at -1, so none of them collide. In ReplyTypeEnum,
	/// Invalid comes first so that an unset field reads as Invalid. ServerTypeEnum starts at 1,
	/// which makes PHP 2 and leaves 0 matching no member.
	/// </summary>
	public enum SchemaTypeEnum
    {
        /// <summary>Unspecified (should not be used). </summary>
        ProviderSpecific = -1,
        /// <summary>Asserts. </summary>
        Asserts,
        /// <summary>Catalogs. </summary>
        Catalogs,
        /// <summary>Character Sets. </summary>
        Character_sets,
        /// <summary>Collations. </summary>
        Collations,
        /// <summary>Columns. </summary>
        Columns,
        /// <summary>Check constraints. </summary>
        CheckConstraints,
        /// <summary>Constraint columns. </summary>
        ConstraintColumnUsage,
        /// <summary>Constraint tables. </summary>
        ConstraintTableUsage,
        /// <summary>KeyColumnUsage </summary>
        KeyColumnUsage,
        /// <summary>Referential Constraints. </summary>
        ReferentialConstraints,
        /// <summary>Table Constraints. </summary>
        TableConstraints,
        /// <summary>Column Domain Usage </summary>
        ColumnDomainUsage,
        /// <summary>Indexes. </summary>
        Indexes,
        /// <summary>Column Privileges. </summary>
        ColumnPrivileges,
        /// <summary>Table Privileges. </summary>
        TablePrivileges,
        /// <summary>Usage Privileges. </summary>
        UsagePriviliges,
        /// <summary>Procedures. </summary>
        Procedures,
        /// <summary>Schemata. </summary>
        Schemata,
        /// <summary>Sql Languages. </summary>
        SqlLanguages,
        /// <summary>Statistics. </summary>
        Statistics,
        /// <summary>Tables. </summary>
        Tables,
        /// <summary>Translations. </summary>
        Translations,
        /// <summary>Provider Types. </summary>
        ProviderTypes,
        /// <summary>Views. </summary>
        Views,
        /// <summary>ViewColumnUsage </summary>
        ViewColumnUsage,
        /// <summary>ViewTableUsage </summary>
        ViewTableUsage,
        /// <summary>Procedure Parameters. </summary>
        ProcedureParameters,
        /// <summary>Foreign Keys. </summary>
        ForeignKeys,
        /// <summary>Primary Keys. </summary>
        PrimaryKeys,
        /// <summary>Procedure Columns. </summary>
        ProcedureColumns,
        /// <summary>Database Information Keywords </summary>
        DbInfoKeywords,
        /// <summary>Database Information Literals </summary>
        DbInfoLiterals,
        /// <summary>Cubes </summary>
        Cubes,
        /// <summary>Dimensions </summary>
        Dimensions,
        /// <summary>Hierarchies </summary>
        Hierarchies,
        /// <summary>Levels </summary>
        Levels,
        /// <summary>Measures </summary>
        Measures,
        /// <summary>Properties </summary>
        Properties,
        /// <summary>Members </summary>
        Members,
        /// <summary>Trustees</summary>
        Trustees
    }
    /// <summary>
    /// Type of command going to Exec()
    /// </summary>
	public enum CmdTypeEnum
	{
		/// <summary>Unspecified command type (old default)</summary>
		Unspecified = -1,
		/// <summary>Arbitrary sql text </summary>
		Text = 1,
		/// <summary>Not used.</summary>
		Table = 2,
		/// <summary>Invoke a stored procedure</summary>
		Proc = 4,
		/// <summary>Don't know type.</summary>
		Unknown = 8
	}
    /// <summary>
    /// If error is not merely not-connected.
    /// </summary>
    public enum ConnectErrorEnum
    {
        /// <summary>Unexpected error</summary>
        Unexpected,
        /// <summary>No internet connection</summary>
        NoInternetConnection
    }
    /// <summary>
    /// Type of reply from the server.
    /// </summary>
    public enum ReplyTypeEnum
    {
        /// <summary>Initial value.  Shouldn't happen.. </summary>
        Invalid,
        /// <summary>Connect Reply</summary>
        Connect,
        /// <summary>Disconnect Reply</summary>
        Disconnect,
        /// <summary>Sql Query (select, exec, etc.)</summary>
        Sql,
        /// <summary>QuerySchema Reply</summary>
        QuerySchema,
        /// <summary>GetMoreRows Reply</summary>
        GetMoreRows,
        /// <summary>IsConnected query response.</summary>
        IsConnected,
        /// <summary>Result of executing a batch of SQL statements</summary>
        Batch,
        /// <summary>Invalid command.</summary>
        InvalidCmd
    }
    /// <summary>
    /// Supported virtual servers.
    /// </summary>
	public enum ServerTypeEnum
	{
		/// <summary>ASP SQL module</summary>
		ASP = 1,
		/// <summary>PHP module</summary>
		PHP,
	}

}
