// Stand-in for Microsoft SQL Server holding the pubs database, which these machines lack. It listens
// on 127.0.0.1, port 1433 unless SQLSERVER_PORT says otherwise, and speaks as much TDS as the parts
// use: PRELOGIN without encryption, LOGIN7 with a SQL login or with integrated security (the SSPI
// exchange is answered by NegotiateAuthentication, which gss-ntlmssp serves from the users file named
// by NTLM_USER_FILE), and SQL batches, which it hands to SQLite and answers under SQL Server types.
// The database is built in memory from pubs.sql each time it starts.
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

// Serves the pubs database from an in-memory SQLite copy that is rebuilt from pubs.sql at every
// start, so no change outlives the process, unlike SQL Server, which keeps its data on disk; each
// accepted connection gets its own TdsSession on a pool thread, and all sessions share this one
// connection.
var database = new SqliteConnection("Data Source=:memory:");
database.Open();
using (var create = database.CreateCommand())
{
    create.CommandText = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "pubs.sql"));
    create.ExecuteNonQuery();
}
int port = int.Parse(Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433");
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}");
while (true)
{
    TcpClient client = await listener.AcceptTcpClientAsync();
    _ = Task.Run(() => new TdsSession(client, database).Run());
}

/// <summary>One client connection: reads TDS messages and answers each.</summary>
class TdsSession(TcpClient client, SqliteConnection database)
{
    const int PacketSize = 4096;
    // Latin1_General, case-insensitive, accent-sensitive (code page 1252).
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    static readonly Encoding Varchar = Encoding.Latin1;

    readonly NetworkStream stream = client.GetStream();
    NegotiateAuthentication negotiate;
    byte[] tdsVersion;
    string requestedDatabase;
    string user;

    public void Run()
    {
        using (client)
        {
            try
            {
                for (byte[] message; (message = ReadMessage(out byte type)) != null;)
                {
                    switch (type)
                    {
                        case 0x12: PreLogin(); break;
                        case 0x10: Login(message); break;
                        case 0x11: Authenticate(message); break;
                        case 0x01: Batch(message); break;
                        // Any other message type, such as an RPC request, is answered with error
                        // 50000 and not run, where SQL Server would execute it.
                        default: Send(Error(50000, $"TDS message type {type} is not supported.")); break;
                    }
                }
            }
            catch (IOException)
            {
            }
        }
    }

    byte[] ReadMessage(out byte type)
    {
        var message = new MemoryStream();
        var header = new byte[8];
        type = 0;
        do
        {
            if (!ReadExactly(header))
            {
                return null;
            }
            type = header[0];
            var body = new byte[(header[2] << 8 | header[3]) - 8];
            if (!ReadExactly(body))
            {
                return null;
            }
            message.Write(body);
        }
        while ((header[1] & 0x01) == 0);
        return message.ToArray();
    }

    bool ReadExactly(byte[] buffer)
    {
        try
        {
            stream.ReadExactly(buffer);
            return true;
        }
        catch (EndOfStreamException)
        {
            return false;
        }
    }

    void Send(TokenWriter tokens)
    {
        byte[] message = tokens.ToArray();
        byte packetId = 1;
        for (int offset = 0; ; offset += PacketSize - 8)
        {
            int length = Math.Min(PacketSize - 8, message.Length - offset);
            bool last = offset + length >= message.Length;
            var packet = new byte[length + 8];
            packet[0] = 0x04;
            packet[1] = (byte)(last ? 0x01 : 0x00);
            packet[2] = (byte)(packet.Length >> 8);
            packet[3] = (byte)packet.Length;
            packet[6] = packetId++;
            Array.Copy(message, offset, packet, 8, length);
            stream.Write(packet);
            if (last)
            {
                break;
            }
        }
    }

    /// <summary>
    /// Every PRELOGIN is answered with encryption not supported, so no TLS handshake ever follows,
    /// whereas SQL Server can offer encryption.
    /// </summary>
    void PreLogin()
    {
        // VERSION, ENCRYPTION (not supported), INSTOPT and MARS, each pointing into the data after
        // the option list.
        byte[][] options = { new byte[] { 16, 0, 0, 0, 0, 0 }, new byte[] { 0x02 }, new byte[] { 0x00 }, new byte[] { 0x00 } };
        byte[] tokens = { 0x00, 0x01, 0x02, 0x04 };
        var writer = new TokenWriter();
        int offset = options.Length * 5 + 1;
        for (int i = 0; i < options.Length; i++)
        {
            writer.Write(tokens[i]);
            writer.WriteBigEndian((ushort)offset);
            writer.WriteBigEndian((ushort)options[i].Length);
            offset += options[i].Length;
        }
        writer.Write((byte)0xFF);
        foreach (byte[] option in options)
        {
            writer.Write(option);
        }
        Send(writer);
    }

    void Login(byte[] login)
    {
        tdsVersion = login[4..8].Reverse().ToArray();
        requestedDatabase = LoginString(login, 68);
        user = LoginString(login, 40);
        if ((login[25] & 0x80) == 0)
        {
            Accept();
            return;
        }
        int sspiLength = BitConverter.ToUInt16(login, 80);
        if (sspiLength == 0xFFFF)
        {
            sspiLength = BitConverter.ToInt32(login, 90);
        }
        negotiate = new NegotiateAuthentication(new NegotiateAuthenticationServerOptions { Package = "Negotiate" });
        Authenticate(login.AsSpan(BitConverter.ToUInt16(login, 78), sspiLength).ToArray());
    }

    static string LoginString(byte[] login, int field)
    {
        return Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, field), BitConverter.ToUInt16(login, field + 2) * 2);
    }

    void Authenticate(byte[] token)
    {
        var status = NegotiateAuthenticationStatusCode.InvalidToken;
        byte[] reply = negotiate?.GetOutgoingBlob(token, out status);
        if (status > NegotiateAuthenticationStatusCode.ContinueNeeded)
        {
            Send(Error(18452, "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication.", 14));
        }
        else if (status == NegotiateAuthenticationStatusCode.ContinueNeeded)
        {
            var writer = new TokenWriter();
            writer.Write((byte)0xED);
            writer.Write((ushort)reply.Length);
            writer.Write(reply);
            Send(writer);
        }
        else
        {
            user = negotiate.RemoteIdentity.Name;
            Accept();
        }
    }

    void Accept()
    {
        // Only pubs can be opened, and a login that names no database also lands in pubs, where
        // SQL Server would use the login's default database.
        if (requestedDatabase != "" && !requestedDatabase.Equals("pubs", StringComparison.OrdinalIgnoreCase))
        {
            Send(Error(4060, $"Cannot open database \"{requestedDatabase}\" requested by the login. The login failed.", 11));
            return;
        }
        var writer = new TokenWriter();
        writer.EnvChange(1, "pubs", "master");
        writer.Write((byte)0xE3);
        writer.Write((ushort)(1 + 1 + Collation.Length + 1));
        writer.Write((byte)7);
        writer.Write((byte)Collation.Length);
        writer.Write(Collation);
        writer.Write((byte)0);
        writer.EnvChange(4, PacketSize.ToString(), PacketSize.ToString());
        string program = "SQL Server stand-in";
        writer.Write((byte)0xAD);
        writer.Write((ushort)(1 + 4 + 1 + program.Length * 2 + 4));
        writer.Write((byte)1);
        writer.Write(tdsVersion);
        writer.BVarChar(program);
        writer.Write(new byte[] { 16, 0, 0, 0 });
        writer.Done(0, 0);
        Console.WriteLine($"Login: {user}");
        Send(writer);
    }

    void Batch(byte[] message)
    {
        int headers = BitConverter.ToInt32(message, 0);
        string sql = Encoding.Unicode.GetString(message, headers, message.Length - headers);
        // SET options that SqlClient sends (before and after a statement, as T-SQL allows) have no
        // meaning for SQLite and are taken as they are.
        sql = Regex.Replace(sql, @"\bSET\s+\w+\s+(ON|OFF)\b\s*;?", "", RegexOptions.IgnoreCase);
        var writer = new TokenWriter();
        if (sql.Trim(' ', ';', '\r', '\n', '\t') == "")
        {
            writer.Done(0, 0);
            Send(writer);
            return;
        }
        try
        {
            // Batches from all sessions run one at a time on the shared connection, and the text
            // goes to SQLite as it stands, so only syntax SQLite accepts works and any failure
            // comes back as error 50000 with SQLite's message, not with SQL Server's own error
            // number.
            lock (database)
            {
                using var command = database.CreateCommand();
                command.CommandText = sql;
                using SqliteDataReader reader = command.ExecuteReader();
                do
                {
                    if (reader.FieldCount > 0)
                    {
                        WriteResult(writer, reader);
                    }
                }
                while (reader.NextResult());
                writer.Done(0x0010, Math.Max(reader.RecordsAffected, 0));
            }
        }
        catch (SqliteException e)
        {
            writer = Error(50000, e.Message);
        }
        Send(writer);
    }

    static void WriteResult(TokenWriter writer, SqliteDataReader reader)
    {
        var types = new (byte Type, int Size)[reader.FieldCount];
        writer.Write((byte)0x81);
        writer.Write((ushort)reader.FieldCount);
        for (int i = 0; i < reader.FieldCount; i++)
        {
            types[i] = SqlServerType(reader.GetDataTypeName(i), reader.GetFieldType(i));
            writer.Write(0u);
            writer.Write((ushort)0x0001);
            writer.Write(types[i].Type);
            if (IsText(types[i].Type))
            {
                writer.Write((ushort)types[i].Size);
                writer.Write(Collation);
            }
            else
            {
                writer.Write((byte)types[i].Size);
            }
            writer.BVarChar(reader.GetName(i));
        }
        long rows = 0;
        while (reader.Read())
        {
            writer.Write((byte)0xD1);
            for (int i = 0; i < types.Length; i++)
            {
                WriteValue(writer, types[i], reader.IsDBNull(i) ? null : reader.GetValue(i));
            }
            rows++;
        }
        writer.Done(0x0011, rows);
    }

    /// <summary>The SQL Server type for a column declared as SQLite holds it, such as varchar(11).</summary>
    static (byte Type, int Size) SqlServerType(string declared, Type value)
    {
        Match match = Regex.Match(declared, @"^(\w+)\s*(?:\((\d+)\))?");
        int size = match.Groups[2].Success ? int.Parse(match.Groups[2].Value) : 1;
        switch (match.Groups[1].Value.ToLowerInvariant())
        {
            case "varchar": return (0xA7, size);
            case "char": return (0xAF, size);
            case "bit": return (0x68, 1);
            case "int": return (0x26, 4);
        }
        // Expressions with no declared type are typed from SQLite's value: integers go out as
        // bigint (COUNT(*) included, which SQL Server types as int), reals as float and anything
        // else as nvarchar(8000).
        if (value == typeof(long)) return (0x26, 8);
        if (value == typeof(double)) return (0x6D, 8);
        return (0xE7, 8000);
    }

    /// <summary>varchar, char and nvarchar, which carry a collation and a two-byte length.</summary>
    static bool IsText(byte type) => type is 0xA7 or 0xAF or 0xE7;

    static void WriteValue(TokenWriter writer, (byte Type, int Size) type, object value)
    {
        if (IsText(type.Type))
        {
            if (value == null)
            {
                writer.Write((ushort)0xFFFF);
                return;
            }
            string text = Convert.ToString(value);
            byte[] bytes = type.Type == 0xE7 ? Encoding.Unicode.GetBytes(text) : Varchar.GetBytes(type.Type == 0xAF ? text.PadRight(type.Size) : text);
            writer.Write((ushort)bytes.Length);
            writer.Write(bytes);
        }
        else if (value == null)
        {
            writer.Write((byte)0);
        }
        else
        {
            writer.Write((byte)type.Size);
            switch (type.Type, type.Size)
            {
                case (0x68, _): writer.Write(Convert.ToInt64(value) != 0); break;
                case (0x26, 4): writer.Write(Convert.ToInt32(value)); break;
                case (0x26, _): writer.Write(Convert.ToInt64(value)); break;
                default: writer.Write(Convert.ToDouble(value)); break;
            }
        }
    }

    /// <summary>An ERROR token, which SqlClient raises as SqlException, and the DONE after it.</summary>
    static TokenWriter Error(int number, string message, byte severity = 16)
    {
        var writer = new TokenWriter();
        string server = Environment.MachineName;
        writer.Write((byte)0xAA);
        writer.Write((ushort)(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4));
        writer.Write(number);
        writer.Write((byte)1);
        writer.Write(severity);
        writer.Write((ushort)message.Length);
        writer.Write(Encoding.Unicode.GetBytes(message));
        writer.BVarChar(server);
        writer.BVarChar("");
        writer.Write(1);
        writer.Done(0x0002, 0);
        return writer;
    }
}

/// <summary>Writes TDS tokens, little-endian as TDS has them.</summary>
class TokenWriter() : BinaryWriter(new MemoryStream())
{
    public byte[] ToArray() => ((MemoryStream)BaseStream).ToArray();

    public void WriteBigEndian(ushort value)
    {
        Write((byte)(value >> 8));
        Write((byte)value);
    }

    public void BVarChar(string text)
    {
        Write((byte)text.Length);
        Write(Encoding.Unicode.GetBytes(text));
    }

    public void EnvChange(byte type, string newValue, string oldValue)
    {
        Write((byte)0xE3);
        Write((ushort)(1 + 1 + newValue.Length * 2 + 1 + oldValue.Length * 2));
        Write(type);
        BVarChar(newValue);
        BVarChar(oldValue);
    }

    public void Done(ushort status, long rowCount)
    {
        Write((byte)0xFD);
        Write(status);
        Write((ushort)0xC1);
        Write(rowCount);
    }
}
