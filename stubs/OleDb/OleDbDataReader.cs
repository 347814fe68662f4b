// Stand-in for System.Data.OleDb.OleDbDataReader: hands on to a Mono.Data.Sqlite reader; binds to a DataGrid as its rows.
using System.Collections;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
	public class OleDbDataReader : IEnumerable
	{
		SqliteDataReader r;
		internal OleDbDataReader(SqliteDataReader reader) { r = reader; }

		public bool Read() { return r.Read(); }
		public object this[string name] { get { return r[name]; } }
		public IEnumerator GetEnumerator() { return r.GetEnumerator(); }
	}
}
