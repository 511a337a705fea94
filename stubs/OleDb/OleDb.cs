// Stand-in for OLE DB and its SQLOLEDB provider, which are Windows code (Mono's System.Data.OleDb
// throws "OleDb is not implemented"). Compiled into the program that uses it, these classes take the
// place of Mono's. SQLOLEDB is SQL Server's provider, so the connection is handed on to
// System.Data.SqlClient. Only the members that their callers use are here.
using System.Data.Common;
using System.Data.SqlClient;

namespace System.Data.OleDb
{
    public sealed class OleDbConnection
    {
        private readonly DbConnectionStringBuilder settings;
        internal SqlConnection SqlConnection;

        public OleDbConnection(string connectionString)
        {
            settings = new DbConnectionStringBuilder { ConnectionString = connectionString };
        }

        public void Open()
        {
            object provider;
            settings.TryGetValue("Provider", out provider);
            if (!"SQLOLEDB".Equals(provider as string, StringComparison.OrdinalIgnoreCase))
            {
                throw new InvalidOperationException("The '" + provider + "' provider is not registered on the local machine.");
            }
            var rest = new DbConnectionStringBuilder { ConnectionString = settings.ConnectionString };
            rest.Remove("Provider");
            SqlConnection = new SqlConnection(rest.ConnectionString);
            SqlConnection.Open();
        }

        public void Close()
        {
            if (SqlConnection != null)
            {
                SqlConnection.Close();
            }
        }
    }

    public sealed class OleDbCommand
    {
        private readonly string commandText;
        private readonly OleDbConnection connection;

        public OleDbCommand(string commandText, OleDbConnection connection)
        {
            this.commandText = commandText;
            this.connection = connection;
        }

        public OleDbDataReader ExecuteReader(CommandBehavior behavior)
        {
            var command = new SqlCommand(commandText, connection.SqlConnection);
            return new OleDbDataReader(command.ExecuteReader(behavior));
        }
    }

    public sealed class OleDbDataReader
    {
        // OLE DB's schema table starts with these columns, in this order, so DataType is item 5.
        private static readonly string[] SchemaColumns =
        {
            "ColumnName", "ColumnOrdinal", "ColumnSize", "NumericPrecision", "NumericScale", "DataType",
            "ProviderType", "IsLong", "AllowDBNull", "IsReadOnly", "IsRowVersion", "IsUnique", "IsKey",
            "IsAutoIncrement", "BaseSchemaName", "BaseCatalogName", "BaseTableName", "BaseColumnName",
        };

        private readonly SqlDataReader reader;

        internal OleDbDataReader(SqlDataReader reader)
        {
            this.reader = reader;
        }

        public DataTable GetSchemaTable()
        {
            DataTable source = reader.GetSchemaTable();
            var schema = new DataTable("SchemaTable");
            foreach (string name in SchemaColumns)
            {
                schema.Columns.Add(name, source.Columns[name].DataType);
            }
            foreach (DataRow row in source.Rows)
            {
                DataRow copy = schema.NewRow();
                foreach (string name in SchemaColumns)
                {
                    copy[name] = row[name];
                }
                schema.Rows.Add(copy);
            }
            return schema;
        }

        public bool Read()
        {
            return reader.Read();
        }

        public string GetString(int ordinal)
        {
            return reader.GetString(ordinal);
        }

        public bool GetBoolean(int ordinal)
        {
            return reader.GetBoolean(ordinal);
        }

        public void Close()
        {
            reader.Close();
        }
    }
}
