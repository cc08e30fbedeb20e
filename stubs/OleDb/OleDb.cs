// Stand-in for Microsoft Access through Jet OLE DB (System.Data.OleDb), whose Mono version is not
// implemented. Only what 005 calls; the work goes to SQLite through Mono.Data.Sqlite: the "Access
// file" named by Data Source is an SQLite database file, and the database password is ignored.
// Compiled into 005 on non-Windows systems only; on Windows the real provider is used.
using System.Data.Common;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    public class OleDbConnection : IDisposable
    {
        internal readonly SqliteConnection Sqlite;

        public OleDbConnection(string connectionString)
        {
            DbConnectionStringBuilder jet = new DbConnectionStringBuilder { ConnectionString = connectionString };
            Sqlite = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = (string)jet["Data Source"], FailIfMissing = true }.ToString());
        }

        public void Open() { Sqlite.Open(); }

        public void Close() { Sqlite.Close(); }

        public void Dispose() { Sqlite.Dispose(); }
    }

    public class OleDbCommand
    {
        readonly SqliteCommand command;

        public OleDbCommand(string commandText, OleDbConnection connection)
        {
            command = new SqliteCommand(commandText, connection.Sqlite);
        }

        public int ExecuteNonQuery() { return command.ExecuteNonQuery(); }
    }
}
