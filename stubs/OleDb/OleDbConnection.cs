// Stand-in for System.Data.OleDb.OleDbConnection: hands on to SQLite through Mono.Data.Sqlite.
using System.Data.Common;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
	public class OleDbConnection
	{
		internal SqliteConnection conn;

		// Takes the Data Source of an Access-style string; a relative path is from the site root.
		public OleDbConnection(string connectionString)
		{
			var b = new DbConnectionStringBuilder { ConnectionString = connectionString };
			string file = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, b["Data Source"].ToString());
			conn = new SqliteConnection("Data Source=" + file);
		}

		public void Open() { conn.Open(); }
		public void Close() { conn.Close(); }
		public OleDbCommand CreateCommand() { return new OleDbCommand(conn.CreateCommand()); }
	}
}
