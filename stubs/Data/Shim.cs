// Stand-in for System.Data.OleDb and System.Data.SqlClient (see StandIn.cs): the framework's names for the SQLite
// stand-in, compiled into each C# project that uses them (a source type is preferred over the framework's, CS0436).
using System;
using DataStandIn;

namespace System.Data.OleDb
{
    public class OleDbConnection : JetConnection { public OleDbConnection() { } public OleDbConnection(string s) : base(s) { } }
    public class OleDbCommand : StandInCommand<OleDbDataReader> { public OleDbCommand() { } public OleDbCommand(string sql) : base(sql, null) { } public OleDbCommand(string sql, OleDbConnection c) : base(sql, c) { } }
    public class OleDbDataReader : StandInReader { }
    public class OleDbDataAdapter : StandInAdapter<OleDbCommand> { public OleDbDataAdapter() { } public OleDbDataAdapter(OleDbCommand c) : base(c) { } public OleDbDataAdapter(string sql, OleDbConnection c) : base(sql, c) { } }
    public class OleDbConnectionStringBuilder : JetConnectionStringBuilder { }
}

namespace System.Data.SqlClient
{
    public class SqlConnection : ServerConnection { public SqlConnection() { } public SqlConnection(string s) : base(s) { } protected override Exception NewException(Exception e) { return new SqlException(e.Message, e); } }
    public class SqlCommand : StandInCommand<SqlDataReader> { public SqlCommand() { } public SqlCommand(string sql) : base(sql, null) { } public SqlCommand(string sql, SqlConnection c) : base(sql, c) { } }
    public class SqlDataReader : StandInReader { }
    public class SqlDataAdapter : StandInAdapter<SqlCommand> { public SqlDataAdapter() { } public SqlDataAdapter(SqlCommand c) : base(c) { } public SqlDataAdapter(string sql, SqlConnection c) : base(sql, c) { } }
    public class SqlException : Exception { public SqlException(string message, Exception inner) : base(message, inner) { } }
}
