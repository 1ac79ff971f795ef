using Microsoft.Data.Sqlite;

namespace SqlServer;

/// <summary>An error as SQL Server reports it; Then is the 3013 message that follows a failed BACKUP or RESTORE.</summary>
sealed class ServerError(int number, string message, string then = null) : Exception(message)
{
    public readonly int Number = number;
    public readonly string Then = then;
}

/// <summary>
/// The statements that act on the server rather than on a database's tables: BACKUP DATABASE,
/// RESTORE DATABASE, KILL, and the catalog tables sysprocesses and sysdatabases that list the live
/// sessions and the databases.
/// </summary>
partial class Session
{
    /// <summary>Runs the statement if it is one of these and writes its DONE; false if it is not.</summary>
    bool Admin(string statement, List<(string Name, object Value)> parameters, int done)
    {
        var words = statement.Split([' ', '\t', '\r', '\n', '=', ','], StringSplitOptions.RemoveEmptyEntries);
        string Value(int i) => words[i].StartsWith('@')
            ? Convert.ToString(parameters.FirstOrDefault(p => p.Name.Equals(words[i], StringComparison.OrdinalIgnoreCase)).Value)
            : words[i].Trim('\'');
        switch (words[0].ToUpperInvariant())
        {
            case "BACKUP" when words.Length > 4:
                Backup(Value(2), Value(5));
                break;
            case "RESTORE" when words.Length > 4:
                Restore(Value(2), Value(5));
                break;
            case "KILL" when words.Length > 1:
                Kill(int.Parse(words[1]));
                break;
            default:
                if (statement.Contains("sysprocesses", StringComparison.OrdinalIgnoreCase) ||
                    statement.Contains("sysdatabases", StringComparison.OrdinalIgnoreCase))
                    Catalog();
                return false;
        }
        tds.Done(Tds.More, 0, done);
        return true;
    }

    /// <summary>Writes a complete copy of the database to the file, replacing what was there.</summary>
    void Backup(string database, string path)
    {
        if (server.FileOf(database) == null)
            throw new ServerError(911, $"Database '{database}' does not exist. Make sure that the name is entered correctly.", "BACKUP DATABASE is terminating abnormally.");
        if (!Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(path))))
            throw new ServerError(3201, $"Cannot open backup device '{path}'. Operating system error 3(The system cannot find the path specified.).", "BACKUP DATABASE is terminating abnormally.");
        File.Delete(path);
        using var source = server.Open(database);
        using var copy = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Pooling = false }.ToString());
        source.BackupDatabase(copy);
    }

    /// <summary>Replaces the database with the copy in the file; no other session may be using it.</summary>
    void Restore(string database, string path)
    {
        const string abnormal = "RESTORE DATABASE is terminating abnormally.";
        if (!File.Exists(path))
            throw new ServerError(3201, $"Cannot open backup device '{path}'. Operating system error 2(The system cannot find the file specified.).", abnormal);
        var header = new byte[16];
        using (var file = File.OpenRead(path)) file.ReadAtLeast(header, 16, false);
        if (System.Text.Encoding.ASCII.GetString(header) != "SQLite format 3\0")
            throw new ServerError(3241, $"The media family on device '{path}' is incorrectly formed. SQL Server cannot process this media family.", abnormal);
        if (server.Sessions.Values.Any(s => s != this && s.Database.Equals(database, StringComparison.OrdinalIgnoreCase)))
            throw new ServerError(3101, "Exclusive access could not be obtained because the database is in use.", abnormal);
        using var copy = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Mode = SqliteOpenMode.ReadOnly, Pooling = false }.ToString());
        copy.Open();
        using var target = server.Open(database);
        copy.BackupDatabase(target);
    }

    /// <summary>Ends another session: its connection is closed, as SQL Server does.</summary>
    void Kill(int spid)
    {
        if (spid == Spid) throw new ServerError(6104, "Cannot use KILL to kill your own process.");
        if (!server.Sessions.Remove(spid, out var session)) throw new ServerError(6106, $"Process ID {spid} is not an active process ID.");
        session.db?.Dispose();
        session.client.Close();
    }

    /// <summary>Fills this connection's sysdatabases and sysprocesses with the server's databases and live sessions.</summary>
    void Catalog()
    {
        using var command = db.CreateCommand();
        command.CommandText = "CREATE TEMP TABLE IF NOT EXISTS sysdatabases (dbid int, name nvarchar(128));" +
                              "CREATE TEMP TABLE IF NOT EXISTS sysprocesses (spid int, dbid int);" +
                              "DELETE FROM temp.sysdatabases; DELETE FROM temp.sysprocesses;";
        command.ExecuteNonQuery();
        foreach (var database in server.Databases())
            Insert("INSERT INTO temp.sysdatabases VALUES ($1, $2)", server.DbId(database), database);
        foreach (var (spid, session) in server.Sessions)
            Insert("INSERT INTO temp.sysprocesses VALUES ($1, $2)", spid, server.DbId(session.Database));
    }

    void Insert(string sql, object first, object second)
    {
        using var command = db.CreateCommand();
        command.CommandText = sql;
        command.Parameters.AddWithValue("$1", first);
        command.Parameters.AddWithValue("$2", second);
        command.ExecuteNonQuery();
    }
}
