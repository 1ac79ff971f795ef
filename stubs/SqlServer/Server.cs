// Stands in for Microsoft SQL Server, which cannot run here. The programs' own SqlClient reaches it
// over TCP (TDS 7.4, no encryption); it keeps each database in a SQLite file of the data folder
// (master always) and runs the programs' T-SQL there, translated where SQLite refuses it (TSql.cs).
//
//   dotnet SqlServer.dll --data DIR [--port 1433] [--login sa] [--password PW] [--create DB1=schema.sql]
//
// --create makes the database from the T-SQL script when it does not exist yet, the step an
// administrator takes on a real server.
using System.Net;
using System.Net.Sockets;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServer;

static class Program
{
    static void Main(string[] args)
    {
        string Option(string name, string fallback) =>
            args.Select((a, i) => (a, i)).Where(x => x.a == name && x.i + 1 < args.Length).Select(x => args[x.i + 1]).LastOrDefault() ?? fallback;
        var server = new Server(Option("--data", null) ?? throw new ArgumentException("--data DIR is needed"),
                                Option("--login", "sa"), Option("--password", ""));
        for (var i = 0; i + 1 < args.Length; i++)
            if (args[i] == "--create" && args[i + 1].Split('=', 2) is [var name, var script])
                server.Create(name, File.ReadAllText(script));
        var port = int.Parse(Option("--port", "1433"));
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1,{port}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new Session(server, client).Run()) { IsBackground = true }.Start();
        }
    }
}

/// <summary>The databases and the live sessions. All SQL runs under Gate, one statement list at a time.</summary>
sealed class Server
{
    public readonly object Gate = new();
    public readonly string Data, Login, Password;
    public readonly Dictionary<int, Session> Sessions = [];
    int nextSpid = 51;

    public Server(string data, string login, string password)
    {
        (Data, Login, Password) = (Directory.CreateDirectory(data).FullName, login, password);
        Open("master").Dispose();
    }

    /// <summary>The file of a database by its name (case-insensitive), or null when there is none.</summary>
    public string FileOf(string database) =>
        Directory.GetFiles(Data, "*.db").FirstOrDefault(f => Path.GetFileNameWithoutExtension(f).Equals(database, StringComparison.OrdinalIgnoreCase));

    public SqliteConnection Open(string database)
    {
        var connection = new SqliteConnection(new SqliteConnectionStringBuilder
        {
            DataSource = FileOf(database) ?? Path.Combine(Data, database + ".db"),
            Pooling = false,
        }.ToString());
        connection.Open();
        return connection;
    }

    public void Create(string database, string script)
    {
        if (FileOf(database) != null) return;
        using var connection = Open(database);
        foreach (var statement in TSql.Script(script))
        {
            using var command = connection.CreateCommand();
            command.CommandText = statement;
            command.ExecuteNonQuery();
        }
    }

    public List<string> Databases() => Directory.GetFiles(Data, "*.db").Select(Path.GetFileNameWithoutExtension).Order().ToList();

    /// <summary>A database's id: 1 for master, 5 on for the others in the order of their names.</summary>
    public int DbId(string database) => database.Equals("master", StringComparison.OrdinalIgnoreCase) ? 1
        : 5 + Databases().Where(d => d != "master").ToList().FindIndex(d => d.Equals(database, StringComparison.OrdinalIgnoreCase));

    public int Join(Session session)
    {
        lock (Gate)
        {
            Sessions[nextSpid] = session;
            return nextSpid++;
        }
    }

    public void Leave(Session session)
    {
        lock (Gate) Sessions.Remove(session.Spid);
    }
}

/// <summary>One client connection: its login, then its batches and RPCs until it goes.</summary>
sealed partial class Session(Server server, TcpClient client)
{
    public int Spid;
    public string Database;
    SqliteConnection db;
    readonly TcpClient client = client;
    readonly Tds tds = new(client.GetStream());

    public void Run()
    {
        try
        {
            while (tds.Read() is var (type, data))
            {
                switch (type)
                {
                    case Tds.PreLogin: tds.PreLoginReply(); break;
                    case Tds.Login7: if (!Login(data)) return; break;
                    case Tds.SqlBatch: Batch(data); break;
                    case Tds.Rpc: Rpc(data); break;
                    case Tds.TransactionManager: Transaction(data); break;
                    case Tds.Attention: tds.Done(Tds.Attended); tds.Send(); break;
                }
            }
        }
        catch (IOException) { }
        catch (ObjectDisposedException) { }
        finally
        {
            if (Spid != 0) server.Leave(this);
            db?.Dispose();
            client.Close();
        }
    }

    bool Login(byte[] data)
    {
        var r = new Reader(data);
        string Field(int at, bool password = false)
        {
            r.Position = at;
            var (offset, length) = (r.UShort(), r.UShort());
            var bytes = data.AsSpan(offset, 2 * length).ToArray();
            if (password)
                for (var i = 0; i < bytes.Length; i++)
                {
                    var b = bytes[i] ^ 0xA5;
                    bytes[i] = (byte)((b >> 4) | (b << 4));
                }
            return Encoding.Unicode.GetString(bytes);
        }
        var (user, password, database) = (Field(40), Field(44, true), Field(68));
        if (database == "") database = "master";
        // Only the one login from the command line is accepted: the user name ignores case and the
        // password must match exactly. SQL Server keeps many logins.
        if (!user.Equals(server.Login, StringComparison.OrdinalIgnoreCase) || password != server.Password)
            return Refuse(user);
        lock (server.Gate)
        {
            if (server.FileOf(database) == null)
            {
                tds.Error(4060, 11, $"Cannot open database \"{database}\" requested by the login. The login failed.");
                return Refuse(user);
            }
            db = server.Open(database);
        }
        Database = database;
        Spid = server.Join(this);
        tds.EnvChange(1, database, "master");
        tds.CollationChange();
        tds.EnvChange(2, "us_english", "");
        tds.LoginAck();
        tds.EnvChange(4, "4096", "4096");
        tds.Done(0);
        tds.Send();
        return true;
    }

    bool Refuse(string user)
    {
        tds.Error(18456, 14, $"Login failed for user '{user}'.");
        tds.Done(Tds.Failed);
        tds.Send();
        return false;
    }

    void Batch(byte[] data)
    {
        var r = new Reader(data);
        r.SkipHeaders();
        Execute(Encoding.Unicode.GetString(data, r.Position, data.Length - r.Position), [], 0xFD);
        tds.Done(0);
        tds.Send();
    }

    void Rpc(byte[] data)
    {
        var r = new Reader(data);
        r.SkipHeaders();
        var length = r.UShort();
        // Only sp_executesql is run, reached by its name or by procedure id 10. Any other
        // procedure gets error 2812 here, whereas SQL Server runs any stored procedure that
        // exists.
        var procedure = length == 0xFFFF ? (r.UShort() == 10 ? "sp_executesql" : "") : r.Unicode(length);
        r.UShort();
        var parameters = new List<(string Name, object Value)>();
        while (!r.AtEnd) parameters.Add(r.Parameter());
        var failed = false;
        if (procedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) && parameters.Count > 0)
            failed = !Execute((string)parameters[0].Value, parameters.Skip(2).ToList(), 0xFF);
        else
        {
            tds.Error(2812, 16, $"Could not find stored procedure '{procedure}'.");
            failed = true;
        }
        tds.ReturnStatus(failed ? 1 : 0);
        tds.Done(failed ? Tds.Failed : 0, 0, 0xFE);
        tds.Send();
    }

    /// <summary>SqlTransaction's begin, commit and rollback: the session's SQLite transaction, its descriptor the spid.</summary>
    void Transaction(byte[] data)
    {
        var r = new Reader(data);
        r.SkipHeaders();
        var request = r.UShort();
        lock (server.Gate)
        {
            using var command = db.CreateCommand();
            // Only begin, commit and rollback are handled, and any other request, such as a save
            // point, throws NotSupportedException. SQL Server handles those requests too.
            command.CommandText = request switch { 5 => "BEGIN", 7 => "COMMIT", 8 => "ROLLBACK", _ => throw new NotSupportedException($"Transaction request {request}") };
            command.ExecuteNonQuery();
        }
        var descriptor = BitConverter.GetBytes((long)Spid);
        if (request == 5) tds.EnvChange(8, descriptor, []);
        else tds.EnvChange(request == 7 ? 9 : 10, [], descriptor);
        tds.Done(0);
        tds.Send();
    }

    /// <summary>Runs each statement and writes its result; on an error writes it and stops. False on an error.</summary>
    bool Execute(string sql, List<(string Name, object Value)> parameters, int done)
    {
        // Every session's statements wait on the one server-wide lock and run one list at a time.
        // SQL Server runs sessions side by side and locks rows and tables.
        lock (server.Gate)
        {
            try
            {
                foreach (var statement in TSql.Statements(sql))
                {
                    if (Admin(statement, parameters, done)) continue;
                    using var command = db.CreateCommand();
                    command.CommandText = statement;
                    foreach (var (name, value) in parameters)
                        command.Parameters.AddWithValue(name.ToLowerInvariant(), value ?? DBNull.Value);
                    using var reader = command.ExecuteReader();
                    do
                    {
                        if (reader.FieldCount > 0) Result(reader, done);
                        else if (statement.Split(' ', 2)[0].ToUpperInvariant() is "INSERT" or "UPDATE" or "DELETE")
                            tds.Done(Tds.More | Tds.Count, reader.RecordsAffected, done);
                        else tds.Done(Tds.More, 0, done);
                    } while (reader.NextResult());
                }
                return true;
            }
            catch (ServerError e)
            {
                tds.Error(e.Number, 16, e.Message);
                if (e.Then != null) tds.Error(3013, 16, e.Then);
            }
            catch (SqliteException e)
            {
                var (number, message) = Message(e.Message);
                tds.Error(number, 16, message);
            }
            catch (Exception e) when (e is NotSupportedException or InvalidCastException)
            {
                tds.Error(50000, 16, e.Message);
            }
            tds.Done(Tds.More | Tds.Failed, 0, done);
            return false;
        }
    }

    void Result(SqliteDataReader reader, int done)
    {
        var names = Enumerable.Range(0, reader.FieldCount).Select(reader.GetName).ToArray();
        var declared = names.Select((_, i) => { try { return reader.GetDataTypeName(i).ToLowerInvariant(); } catch (Exception) { return ""; } }).ToArray();
        var rows = new List<object[]>();
        while (reader.Read())
        {
            var row = new object[names.Length];
            reader.GetValues(row);
            rows.Add(row);
        }
        // Each column is sent as int or nvarchar only, so a date or decimal column reaches the
        // client as text. SQL Server sends each column's own type.
        var types = declared.Select((d, i) => TypeOf(d, rows.Select(r => r[i]).Where(v => v is not DBNull).ToList())).ToArray();
        tds.Rows(names, types, rows);
        tds.Done(Tds.More | Tds.Count, rows.Count, done);
    }

    /// <summary>A column's type: its declared type where it has one (int → int, nvarchar → nvarchar), else its values'.</summary>
    static SqlType TypeOf(string declared, List<object> values) =>
        declared.Contains("int") || declared == "" && values.FirstOrDefault() is long ? SqlType.Int : SqlType.NVarChar;

    /// <summary>SQL Server's number and text for the SQLite errors the programs meet.</summary>
    static (int, string) Message(string sqlite)
    {
        var text = sqlite.Split("SQLite Error ", 2)[^1];
        text = text[(text.IndexOf(": '") is var at && at >= 0 ? at + 3 : 0)..].TrimEnd('\'', '.');
        var name = text.Split(": ", 2)[^1];
        var table = name.Split('.')[0];
        // Every UNIQUE failure is reported as primary key error 2627, even for a unique index,
        // where SQL Server gives 2601. Unmatched SQLite errors are reported as error 102.
        return text switch
        {
            _ when text.StartsWith("UNIQUE constraint failed") =>
                (2627, $"Violation of PRIMARY KEY constraint 'PK_{table}'. Cannot insert duplicate key in object 'dbo.{table}'."),
            _ when text.StartsWith("NOT NULL constraint failed") =>
                (515, $"Cannot insert the value NULL into column '{name.Split('.')[^1]}', table 'dbo.{table}'; column does not allow nulls. INSERT fails."),
            _ when text.StartsWith("CHECK constraint failed") => (8152, "String or binary data would be truncated."),
            _ when text.StartsWith("no such table") => (208, $"Invalid object name '{name}'."),
            _ when text.StartsWith("no such column") => (207, $"Invalid column name '{name}'."),
            _ when text.StartsWith("ambiguous column name") => (209, $"Ambiguous column name '{name}'."),
            _ => (102, text),
        };
    }
}
