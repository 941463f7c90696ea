// Stand-in for the VistaDB embedded database: connections, commands and the DDA hand on to SQLite
// (Mono.Data.Sqlite); packing a database is SQLite's VACUUM.
using System;
using System.Data;
using System.IO;
using Mono.Data.Sqlite;

namespace VistaDB.DDA {
    public interface IVistaDBOperationCallbackStatus {
        int Progress { get; }
        string Message { get; }
    }
    public delegate void OperationCallbackDelegate(IVistaDBOperationCallbackStatus status);
    public interface IVistaDBDatabase : IDisposable { }
    public interface IVistaDBDDA {
        IVistaDBDatabase CreateDatabase(string fileName);
        void PackDatabase(string fileName, OperationCallbackDelegate callback);
    }
    public class VistaDBEngine {
        static readonly VistaDBEngine connections = new VistaDBEngine();
        public static VistaDBEngine Connections { get { return connections; } }
        public IVistaDBDDA OpenDDA() { return new SqliteDDA(); }

        class Status : IVistaDBOperationCallbackStatus {
            public Status(int progress, string message) { Progress = progress; Message = message; }
            public int Progress { get; private set; }
            public string Message { get; private set; }
        }
        /// <summary>
        /// CreateDatabase hands back this memberless handle whose Dispose does nothing, whereas
        /// VistaDB returns an open database that Dispose closes.
        /// </summary>
        class Database : IVistaDBDatabase {
            public void Dispose() { }
        }
        class SqliteDDA : IVistaDBDDA {
            public IVistaDBDatabase CreateDatabase(string fileName) {
                if(File.Exists(fileName)) throw new IOException("Database already exists: " + fileName);
                SqliteConnection.CreateFile(fileName);
                return new Database();
            }
            public void PackDatabase(string fileName, OperationCallbackDelegate callback) {
                if(callback != null) callback(new Status(0, "Packing " + fileName));
                using(SqliteConnection conn = new SqliteConnection("Data Source=" + fileName)) {
                    conn.Open();
                    using(SqliteCommand command = new SqliteCommand("VACUUM", conn)) command.ExecuteNonQuery();
                }
                if(callback != null) callback(new Status(100, "Packed " + fileName));
            }
        }
    }
}
namespace VistaDB.Provider {
    public class VistaDBConnection : IDisposable {
        internal readonly SqliteConnection Inner;
        public VistaDBConnection(string connectionString) { Inner = new SqliteConnection(connectionString); }
        public string ConnectionString { get { return Inner.ConnectionString; } set { Inner.ConnectionString = value; } }
        public ConnectionState State { get { return Inner.State; } }
        public void Open() { Inner.Open(); }
        public void Close() { Inner.Close(); }
        public void Dispose() { Inner.Dispose(); }
    }
    public class VistaDBParameterCollection {
        readonly SqliteParameterCollection inner;
        internal VistaDBParameterCollection(SqliteParameterCollection inner) { this.inner = inner; }
        public void AddWithValue(string name, object value) { inner.AddWithValue(name, value); }
    }
    public class VistaDBCommand : IDisposable {
        readonly SqliteCommand inner;
        public VistaDBCommand(string commandText, VistaDBConnection connection) {
            inner = new SqliteCommand(commandText, connection.Inner);
            Parameters = new VistaDBParameterCollection(inner.Parameters);
        }
        public VistaDBParameterCollection Parameters { get; private set; }
        public int ExecuteNonQuery() { return inner.ExecuteNonQuery(); }
        public object ExecuteScalar() { return inner.ExecuteScalar(); }
        public IDataReader ExecuteReader() { return inner.ExecuteReader(); }
        public void Dispose() { inner.Dispose(); }
    }
}
