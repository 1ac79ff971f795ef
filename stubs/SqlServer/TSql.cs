using System.Text;

namespace SqlServer;

/// <summary>
/// Rewrites the T-SQL forms that the programs send and SQLite refuses, and nothing more:
/// U+3000 spaces, N'...' literals, + joining strings, COLLATE of a SQL Server collation,
/// database..table names, and ORDER BY names that SQL Server binds to the select list. Splits a batch into statements.
/// A created nvarchar(n) column gets a CHECK of its length, which SQLite does not keep by itself.
/// </summary>
static class TSql
{
    enum Kind { Word, Text, Param, Space, Punct }

    record Token(Kind Kind, string Text);

    public static List<string> Statements(string sql)
    {
        var statements = new List<string>();
        var current = new List<Token>();
        foreach (var token in Tokens(sql))
        {
            if (token.Text != ";") { current.Add(token); continue; }
            Add(statements, current);
            current = [];
        }
        Add(statements, current);
        return statements;
    }

    static void Add(List<string> statements, List<Token> tokens)
    {
        var words = tokens.Where(t => t.Kind != Kind.Space).ToList();
        if (words.Count == 0) return;
        for (var i = 0; i < tokens.Count; i++)
        {
            if (tokens[i].Kind == Kind.Word && i + 2 < tokens.Count && tokens[i + 1].Text == "." && tokens[i + 2].Text == ".")
                tokens.RemoveRange(i, 3); // master..sysprocesses: the catalog tables stand in every database
            if (tokens[i].Text == "+" && (Near(tokens, i, -1)?.Kind == Kind.Text || Near(tokens, i, 1)?.Kind == Kind.Text))
                tokens[i] = new Token(Kind.Punct, "||");
            if (Is(tokens[i], "COLLATE") && Near(tokens, i, 1) is { Kind: Kind.Word } collation)
                tokens[tokens.IndexOf(collation)] = new Token(Kind.Word, collation.Text.Contains("_CI", StringComparison.OrdinalIgnoreCase) ? "NOCASE" : "BINARY");
        }
        if (words.Count > 1 && Is(words[0], "SELECT") && OrdersBy(tokens)) NameSelectList(tokens);
        if (Is(words[0], "CREATE"))
            for (var i = 0; i + 3 < tokens.Count; i++)
                if (Is(tokens[i], "nvarchar") && tokens[i + 1].Text == "(" && int.TryParse(tokens[i + 2].Text, out var n) && tokens[i + 3].Text == ")")
                    tokens[i + 3] = new Token(Kind.Punct, $") CHECK (length({Near(tokens, i, -1).Text}) <= {n})");
        statements.Add(string.Concat(tokens.Select(t => t.Text)).Trim());
    }

    static bool Is(Token t, string word) => t.Kind == Kind.Word && t.Text.Equals(word, StringComparison.OrdinalIgnoreCase);

    /// <summary>The nearest token before (-1) or after (+1) index i that is not white space.</summary>
    static Token Near(List<Token> tokens, int i, int step)
    {
        for (i += step; i >= 0 && i < tokens.Count; i += step)
            if (tokens[i].Kind != Kind.Space) return tokens[i];
        return null;
    }

    static bool OrdersBy(List<Token> tokens)
    {
        var depth = 0;
        for (var i = 0; i < tokens.Count; i++)
        {
            depth += tokens[i].Text == "(" ? 1 : tokens[i].Text == ")" ? -1 : 0;
            if (depth == 0 && Is(tokens[i], "ORDER") && Near(tokens, i, 1) is { } by && Is(by, "BY")) return true;
        }
        return false;
    }

    /// <summary>
    /// Gives each qualified column of the outer select list (t.col) the alias col, so that an
    /// ORDER BY col binds to it as SQL Server does, not to the same name in several tables.
    /// </summary>
    static void NameSelectList(List<Token> tokens)
    {
        var depth = 0;
        var item = new List<int>();
        for (var i = tokens.FindIndex(t => Is(t, "SELECT")) + 1; i < tokens.Count; i++)
        {
            var t = tokens[i];
            var end = depth == 0 && (t.Text == "," || Is(t, "FROM"));
            if (end)
            {
                var parts = item.Where(k => tokens[k].Kind != Kind.Space).ToList();
                if (parts.Count == 3 && tokens[parts[0]].Kind == Kind.Word && tokens[parts[1]].Text == "." && tokens[parts[2]].Kind == Kind.Word)
                    tokens[parts[2]] = new Token(Kind.Word, tokens[parts[2]].Text + " AS " + tokens[parts[2]].Text);
                item.Clear();
                if (Is(t, "FROM")) return;
                continue;
            }
            depth += t.Text == "(" ? 1 : t.Text == ")" ? -1 : 0;
            item.Add(i);
        }
    }

    static IEnumerable<Token> Tokens(string sql)
    {
        for (var i = 0; i < sql.Length;)
        {
            var c = sql[i];
            var start = i;
            if (char.IsWhiteSpace(c))
            {
                while (i < sql.Length && char.IsWhiteSpace(sql[i])) i++;
                yield return new Token(Kind.Space, " ");
            }
            else if (c == '\'' || (c is 'N' or 'n') && i + 1 < sql.Length && sql[i + 1] == '\'')
            {
                if (c != '\'') start = ++i;
                for (i++; i < sql.Length; i++)
                    if (sql[i] == '\'' && (++i >= sql.Length || sql[i] != '\'')) break;
                yield return new Token(Kind.Text, sql[start..i]);
            }
            else if (c == '-' && i + 1 < sql.Length && sql[i + 1] == '-')
            {
                while (i < sql.Length && sql[i] != '\n') i++;
                yield return new Token(Kind.Space, " ");
            }
            else if (c == '@' || Word(c))
            {
                for (i++; i < sql.Length && Word(sql[i]); i++) { }
                var text = sql[start..i];
                yield return c == '@' ? new Token(Kind.Param, text.ToLowerInvariant()) : new Token(Kind.Word, text);
            }
            else
            {
                i++;
                yield return new Token(Kind.Punct, c.ToString());
            }
        }
    }

    static bool Word(char c) => char.IsLetterOrDigit(c) || c is '_' or '#' or '$';

    /// <summary>The statements of a T-SQL script: batches separated by GO lines.</summary>
    public static IEnumerable<string> Script(string text)
    {
        var batch = new StringBuilder();
        foreach (var line in text.Split('\n'))
        {
            if (line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase))
            {
                foreach (var s in Statements(batch.ToString())) yield return s;
                batch.Clear();
            }
            else batch.AppendLine(line);
        }
        foreach (var s in Statements(batch.ToString())) yield return s;
    }
}
