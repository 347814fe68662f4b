// Stand-in for System.Data.OleDb.OleDbCommand and its parameters: hands on to SQLite through Mono.Data.Sqlite.
// The given SQL runs as it is; its ? marks are SQLite's positional parameters.
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
	public class OleDbCommand
	{
		SqliteCommand cmd;
		internal OleDbCommand(SqliteCommand c) { cmd = c; Parameters = new OleDbParameterCollection(c); }

		public string CommandText { get { return cmd.CommandText; } set { cmd.CommandText = value; } }
		public OleDbParameterCollection Parameters { get; private set; }
		public object ExecuteScalar() { return cmd.ExecuteScalar(); }
		public int ExecuteNonQuery() { return cmd.ExecuteNonQuery(); }
		public OleDbDataReader ExecuteReader() { return new OleDbDataReader(cmd.ExecuteReader()); }
	}

	public class OleDbParameterCollection
	{
		SqliteCommand cmd;
		internal OleDbParameterCollection(SqliteCommand c) { cmd = c; }

		// OleDb parameters go by position, not by name.
		public void AddWithValue(string name, object value) { cmd.Parameters.Add(new SqliteParameter { Value = value }); }
	}
}
