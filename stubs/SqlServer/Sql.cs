// Stand-in for Microsoft SQL Server, for this project's runs and tests only: the SQL side. Each
// database is the SQLite file <data folder>/<catalog>.db; statements run there after the few
// rewrites of TSql.Rewrite, and result columns are typed from the columns' declared types.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServer;

/// <summary>A result column: Kind i int (Size 1/2/4/8), b bit, f float (Size 4/8), d decimal, t datetime, s nvarchar, x varbinary (Size -1: max).</summary>
sealed record Column(string Name, char Kind, int Size, byte Scale);

sealed record Result(List<Column> Columns, List<object[]> Rows, long Count, ushort Command, bool Counted);

sealed class Database : IDisposable
{
    public readonly string Catalog;
    readonly SqliteConnection connection;

    public Database(string folder, string catalog)
    {
        Catalog = catalog;
        // Catalog names are case-insensitive, as in SQL Server's default collation.
        string file = Directory.Exists(folder) ? Directory.GetFiles(folder, "*.db").FirstOrDefault(f => Path.GetFileName(f).Equals(catalog + ".db", StringComparison.OrdinalIgnoreCase)) : null;
        connection = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file ?? Path.Combine(folder, catalog + ".db") }.ToString());
        connection.Open();
    }

    public void Dispose() => connection.Dispose();

    readonly Dictionary<string, Dictionary<string, string>> declaredTypes = new(StringComparer.OrdinalIgnoreCase);
    long schemaVersion = -1;

    string Declared(string table, string column)
    {
        if (!declaredTypes.TryGetValue(table, out var types))
        {
            declaredTypes[table] = types = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            using var pragma = connection.CreateCommand();
            pragma.CommandText = "SELECT name, type FROM pragma_table_info(@t)";
            pragma.Parameters.AddWithValue("@t", table);
            using var r = pragma.ExecuteReader();
            while (r.Read()) types[r.GetString(0)] = r.GetString(1);
        }
        return types.GetValueOrDefault(column);
    }

    public Result Run(string statement, IDictionary<string, object> parameters)
    {
        using var command = connection.CreateCommand();
        command.CommandText = TSql.Rewrite(statement);
        // Each @name the statement uses is bound under the statement's own spelling.
        foreach (Match m in Regex.Matches(Regex.Replace(command.CommandText, "'(?:[^']|'')*'", "''"), @"(?<!@)@\w+"))
            if (parameters != null && !command.Parameters.Contains(m.Value) && parameters.TryGetValue(m.Value, out var value))
                command.Parameters.AddWithValue(m.Value, value);
        string verb = Regex.Match(statement, @"^\s*(\w+)").Groups[1].Value.ToUpperInvariant();
        ushort code = verb switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, _ => 0 };
        using var reader = command.ExecuteReader();
        if (reader.FieldCount == 0) return new Result(null, null, reader.RecordsAffected, code, code > 0xC1);
        var names = Enumerable.Range(0, reader.FieldCount).Select(reader.GetName).ToList();
        // The reader names a type without its "(precision, scale)", and "REAL" also for an expression:
        // a table's column gets the type its table declares, an expression none.
        var schema = reader.GetSchemaTable();
        using (var version = connection.CreateCommand())
        {
            version.CommandText = "PRAGMA schema_version"; // changes with every CREATE, ALTER or DROP, whoever runs it
            long v = (long)version.ExecuteScalar();
            if (v != schemaVersion) declaredTypes.Clear();
            schemaVersion = v;
        }
        var declared = Enumerable.Range(0, reader.FieldCount).Select(i =>
            schema.Rows[i]["BaseTableName"] is string { Length: > 0 } table ? Declared(table, (string)schema.Rows[i]["BaseColumnName"]) : null).ToList();
        var rows = new List<object[]>();
        while (reader.Read())
        {
            var row = new object[reader.FieldCount];
            reader.GetValues(row);
            rows.Add(row);
        }
        var columns = names.Select((name, i) => Type(name, declared[i], rows.Select(r => r[i]).Where(v => v is not DBNull).ToList())).ToList();
        foreach (var row in rows)
            for (int i = 0; i < row.Length; i++) row[i] = Convert(row[i], columns[i]);
        for (int i = 0; i < columns.Count; i++)
            if (columns[i].Kind is 's' or 'x' && rows.Any(r => r[i] is string { Length: > 4000 } or byte[] { Length: > 8000 }))
                columns[i] = columns[i] with { Size = -1 };
        return new Result(columns, rows, rows.Count, 0xC1, true);
    }

    /// <summary>The SQL Server type of a column from its declared type; an expression's from its values.</summary>
    static Column Type(string name, string declared, List<object> values)
    {
        string d = declared?.ToLowerInvariant();
        if (string.IsNullOrEmpty(d))
            d = values.Count == 0 || values.Any(v => v is string) ? "nvarchar"
              : values.All(v => v is long l && l is >= int.MinValue and <= int.MaxValue) ? "int"
              : values.All(v => v is long) ? "bigint"
              : values.All(v => v is long or double) ? "float" : "varbinary";
        if (d.Contains("bigint")) return new Column(name, 'i', 8, 0);
        if (d.Contains("smallint")) return new Column(name, 'i', 2, 0);
        if (d.Contains("tinyint")) return new Column(name, 'i', 1, 0);
        if (d.Contains("int")) return new Column(name, 'i', 4, 0);
        if (d.StartsWith("bit")) return new Column(name, 'b', 1, 0);
        if (d.StartsWith("real")) return new Column(name, 'f', 4, 0);
        if (d.StartsWith("float") || d.StartsWith("double")) return new Column(name, 'f', 8, 0);
        if (d.Contains("money")) return new Column(name, 'd', 0, 4);
        if (d.StartsWith("dec") || d.StartsWith("numeric"))
            return new Column(name, 'd', 0, byte.Parse(Regex.Match(d, @",\s*(\d+)").Groups[1].Value is { Length: > 0 } s ? s : "0"));
        if (d.Contains("date") || d.Contains("time")) return new Column(name, 't', 8, 0);
        if (d.Contains("binary") || d.Contains("image") || d.Contains("blob")) return new Column(name, 'x', 8000, 0);
        return new Column(name, 's', 4000, 0);
    }

    /// <summary>A stored value as the column's type, converting as SQL Server would on reading.</summary>
    static object Convert(object v, Column c)
    {
        if (v is DBNull) return v;
        var inv = CultureInfo.InvariantCulture;
        decimal Number() => v switch
        {
            string s when s.Trim() == "" => 0m,
            string s => decimal.Parse(s, NumberStyles.Float, inv),
            double f => (decimal)f,
            _ => (long)v,
        };
        return c.Kind switch
        {
            'i' => c.Size switch
            {
                1 => checked((long)(byte)Math.Truncate(Number())),
                2 => checked((long)(short)Math.Truncate(Number())),
                4 => checked((long)(int)Math.Truncate(Number())),
                _ => (long)Math.Truncate(Number()),
            },
            'b' => v is string t && bool.TryParse(t, out bool b) ? b : Number() != 0,
            'f' => v is string t ? double.Parse(t, NumberStyles.Float, inv) : System.Convert.ToDouble(v, inv),
            'd' => Math.Round(Number(), c.Scale, MidpointRounding.AwayFromZero),
            't' => DateTime.Parse((string)v, inv),
            's' => v is byte[] bytes ? Encoding.UTF8.GetString(bytes) : System.Convert.ToString(v, inv),
            _ => v as byte[] ?? Encoding.UTF8.GetBytes(System.Convert.ToString(v, inv)),
        };
    }
}

static class TSql
{
    // T-SQL that the project's code and its schema scripts send and SQLite lacks, rewritten here:
    //   SELECT [DISTINCT] TOP n ... / TOP (n)   -> SELECT ... LIMIT n   (FenSql, Module1, SelnoTo)
    //   dbo.x, [dbo].x                          -> x                    (FrmBravoExport's ALTER TABLE)
    //   int IDENTITY(1,1) [NOT NULL] [PRIMARY KEY] -> INTEGER PRIMARY KEY AUTOINCREMENT [NOT NULL] (schema scripts)
    //   USE x                                   -> the session opens x.db (Session.Use)
    //   'yyyy/MM/dd'                            -> 'yyyy-MM-dd', so it compares with the ISO text of a date (RICEVI's Movmag delete)
    //   ';' and GO lines, and CREATE/ALTER/DROP/INSERT/UPDATE/DELETE/TRUNCATE/USE starting a line
    //   outside parentheses, end a statement: a batch runs as one SQLite statement at a time (Split)
    public static string Rewrite(string sql)
    {
        string limit = null;
        sql = Regex.Replace(sql, @"^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s*\(?\s*(\d+)\s*\)?", m =>
        {
            limit = m.Groups[2].Value;
            return m.Groups[1].Value;
        }, RegexOptions.IgnoreCase);
        sql = OutsideLiterals(sql, code =>
        {
            code = Regex.Replace(code, @"(\[dbo\]|\bdbo)\s*\.\s*", "", RegexOptions.IgnoreCase);
            return Regex.Replace(code, @"\b(?:big)?int(?:eger)?\s+IDENTITY\s*(?:\(\s*\d+\s*,\s*\d+\s*\))?((?:\s+NOT)?(?:\s+NULL)?)(?:\s+PRIMARY\s+KEY(?:\s+(?:NON)?CLUSTERED)?)?",
                "INTEGER PRIMARY KEY AUTOINCREMENT$1", RegexOptions.IgnoreCase);
        });
        sql = Regex.Replace(sql, @"'(\d{4})/(\d{2})/(\d{2})'", "'$1-$2-$3'");
        return limit == null ? sql : sql.TrimEnd() + " LIMIT " + limit;
    }

    /// <summary>Applies f to the text outside '...' literals.</summary>
    static string OutsideLiterals(string sql, Func<string, string> f)
    {
        var parts = Regex.Split(sql, "('(?:[^']|'')*')");
        for (int i = 0; i < parts.Length; i += 2) parts[i] = f(parts[i]);
        return string.Concat(parts);
    }

    public static string UseTarget(string statement) =>
        Regex.Match(statement, @"^\s*USE\s+\[?([^\]\s]+)\]?\s*$", RegexOptions.IgnoreCase) is { Success: true } m ? m.Groups[1].Value : null;

    static readonly Regex LineStart = new(@"\G(GO|CREATE|ALTER|DROP|INSERT|UPDATE|DELETE|TRUNCATE|USE)\b", RegexOptions.IgnoreCase);

    /// <summary>The statements of a batch or script, without their ';' and GO lines.</summary>
    public static List<string> Split(string text)
    {
        var statements = new List<string>();
        var current = new StringBuilder();
        void Flush()
        {
            if (current.ToString().Trim() != "") statements.Add(current.ToString());
            current.Clear();
        }
        int depth = 0;
        for (int i = 0; i < text.Length; i++)
        {
            char c = text[i];
            char next = i + 1 < text.Length ? text[i + 1] : '\0';
            int end = c switch
            {
                '\'' => Close(text, i, "'"),
                '[' => Close(text, i, "]"),
                '"' => Close(text, i, "\""),
                '-' when next == '-' => Close(text, i, "\n"),
                '/' when next == '*' => Close(text, i + 1, "*/"),
                _ => -1,
            };
            if (end >= 0)
            {
                current.Append(text, i, end - i + 1);
                i = end;
                continue;
            }
            if (c == '(') depth++;
            if (c == ')') depth--;
            if (c == ';' && depth <= 0) { Flush(); continue; }
            if (depth <= 0 && char.IsLetter(c) && AtLineStart(text, i) && LineStart.Match(text, i) is { Success: true } k)
            {
                int eol = text.IndexOf('\n', i);
                if (!k.Value.Equals("GO", StringComparison.OrdinalIgnoreCase)) Flush();
                else if ((eol < 0 ? text[i..] : text[i..eol]).Trim().Equals("GO", StringComparison.OrdinalIgnoreCase))
                {
                    Flush();
                    i = eol < 0 ? text.Length : eol;
                    continue;
                }
            }
            current.Append(c);
        }
        Flush();
        return statements;
    }

    // The last index of a literal, identifier or comment opened at start ('' stays inside a literal).
    static int Close(string text, int start, string closer)
    {
        int i = start + 1;
        while (true)
        {
            int at = text.IndexOf(closer, i, StringComparison.Ordinal);
            if (at < 0) return text.Length - 1;
            if (closer == "'" && at + 1 < text.Length && text[at + 1] == '\'') { i = at + 2; continue; }
            return at + closer.Length - 1;
        }
    }

    static bool AtLineStart(string text, int i)
    {
        while (--i >= 0 && text[i] is ' ' or '\t' or '\r') { }
        return i < 0 || text[i] == '\n';
    }
}
