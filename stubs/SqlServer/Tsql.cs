// Part of the SQL Server stand-in: rewrites the T-SQL the program sends into PostgreSQL, statement by
// statement. A catalog is a schema; the functions and operators T-SQL has and PostgreSQL lacks are
// in the schema "tsql" (tsql.sql).
using System.Text;
using System.Text.RegularExpressions;
using Npgsql;

/// <summary>
/// Turns T-SQL into PostgreSQL statements. One regex lexes the text. Statements split on top-level
/// ';', GO or a SET outside an UPDATE. USE, CREATE DATABASE, CREATE LOGIN and CREATE PROCEDURE are
/// handled directly; other statements are rewritten token by token. USE changes the caller's
/// catalog through the ref argument. Procedure bodies are stored in tsql_procedures and fetched by
/// name. Loader runs scripts only while no "tsql" schema exists.
/// </summary>
static class Tsql
{
    enum K { Word, Quoted, String, Number, Param, Op, Space }
    record Tok(K Kind, string Text)
    {
        public bool Is(string w) => Kind == K.Word && Text.Equals(w, StringComparison.OrdinalIgnoreCase);
    }

    static readonly Regex Lexer = new(
        @"(?<s>\s+|--[^\n]*|/\*.*?\*/)|(?<str>N?'(?:[^']|'')*')|(?<q>\[[^\]]*\]|""[^""]*"")|(?<p>@@?\w+)|(?<n>\d+(?:\.\d+)?)|(?<w>[\p{L}_#][\p{L}\p{N}_#$]*)|(?<o><>|!=|<=|>=|.)",
        RegexOptions.Singleline | RegexOptions.Compiled);

    static List<Tok> Lex(string sql)
    {
        var toks = new List<Tok>();
        foreach (Match m in Lexer.Matches(sql))
        {
            var k = m.Groups["s"].Success ? K.Space : m.Groups["str"].Success ? K.String : m.Groups["q"].Success ? K.Quoted :
                    m.Groups["p"].Success ? K.Param : m.Groups["n"].Success ? K.Number : m.Groups["w"].Success ? K.Word : K.Op;
            var text = m.Value;
            if (k == K.String && text[0] != '\'') text = text.Substring(1);              // N'..' -> '..'
            if (k == K.Quoted) text = "\"" + text.Substring(1, text.Length - 2).ToLowerInvariant() + "\"";
            toks.Add(new Tok(k, text));
        }
        return toks;
    }

    public static string SchemaOf(string catalog) => catalog.ToLowerInvariant();

    public static bool UseCatalog(NpgsqlConnection pg, string catalog)
    {
        using var check = new NpgsqlCommand("SELECT 1 FROM pg_namespace WHERE nspname = @s", pg);
        check.Parameters.AddWithValue("s", SchemaOf(catalog));
        if (check.ExecuteScalar() == null && !catalog.Equals("master", StringComparison.OrdinalIgnoreCase)) return false;
        using var cmd = new NpgsqlCommand($"SET search_path TO \"{SchemaOf(catalog)}\", tsql, public; SET datestyle TO 'ISO, DMY'", pg);
        cmd.ExecuteNonQuery();
        return true;
    }

    public static string ProcedureBody(NpgsqlConnection pg, string name)
    {
        name = name.Split('.').Last().Trim('[', ']', '"');
        using var cmd = new NpgsqlCommand("SELECT body FROM tsql_procedures WHERE name = @n", pg);
        cmd.Parameters.AddWithValue("n", name.ToLowerInvariant());
        return cmd.ExecuteScalar() as string ?? throw new Exception($"Could not find stored procedure '{name}'.");
    }

    /// <summary>
    /// Any other state gives 50000, SQL Server's number for user-raised messages, not the error's
    /// own number.
    /// </summary>
    public static int ErrorNumber(string state) => state switch
    {
        "42P01" => 208, "42703" => 207, "23505" => 2627, "23502" => 515, "42601" => 102, "22P02" or "22007" or "22008" => 241, _ => 50000,
    };

    /// <summary>The PostgreSQL statements of a T-SQL batch. USE, CREATE DATABASE, CREATE LOGIN and CREATE PROCEDURE are carried out here.</summary>
    public static List<string> Translate(string sql, ref string catalog, NpgsqlConnection pg)
    {
        var result = new List<string>();
        foreach (var stmt in Split(Lex(sql)))
        {
            var words = stmt.Where(t => t.Kind != K.Space).ToList();
            if (words.Count == 0) continue;
            string head = string.Join(" ", words.Take(2).Select(t => t.Text.ToUpperInvariant()));
            // SET statements are dropped, so SET NOCOUNT, SET DATEFORMAT and the like have no
            // effect here, unlike SQL Server.
            if (head.StartsWith("SET ") || head == "GO") continue;
            if (head.StartsWith("USE "))
            {
                var name = Unquote(words[1]);
                if (!UseCatalog(pg, name)) throw new TdsException(911, $"Database '{name}' does not exist.");
                catalog = name;
                continue;
            }
            if (head == "CREATE DATABASE") { result.Add($"CREATE SCHEMA IF NOT EXISTS \"{SchemaOf(Unquote(words[2]))}\""); continue; }
            if (head == "CREATE LOGIN")
            {
                string user = Unquote(words[2]).Replace("\"", "\"\""), pw = words.First(t => t.Kind == K.String).Text;
                // The login becomes a PostgreSQL superuser, unlike SQL Server, where a new login
                // holds only the public server role.
                result.Add($"DO $$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = '{user.Replace("'", "''")}') THEN CREATE ROLE \"{user}\" LOGIN SUPERUSER PASSWORD {pw}; END IF; END$$");
                continue;
            }
            if (head == "CREATE PROCEDURE" || head == "CREATE PROC")
            {
                // Only the text after AS is kept and the parameter list is dropped, so calls are
                // not checked against declared parameters or defaults, as SQL Server checks them.
                int asAt = words.FindIndex(t => t.Is("AS"));
                var body = words.Skip(asAt + 1).ToList();
                if (body.Count > 0 && body[0].Is("BEGIN") && body[^1].Is("END")) body = body.Skip(1).SkipLast(1).ToList();
                string text = string.Join(" ", body.Select(t => t.Text));
                result.Add("CREATE TABLE IF NOT EXISTS tsql_procedures (name text PRIMARY KEY, body text)");
                result.Add($"INSERT INTO tsql_procedures VALUES ('{Unquote(words[2]).Split('.').Last().ToLowerInvariant()}', '{text.Replace("'", "''")}') ON CONFLICT (name) DO UPDATE SET body = excluded.body");
                continue;
            }
            result.Add(Rewrite(stmt));
        }
        return result;
    }

    static string Unquote(Tok t) => t.Text.Trim('"', '[', ']', '\'');

    static IEnumerable<List<Tok>> Split(List<Tok> toks)
    {
        var cur = new List<Tok>();
        int depth = 0, begins = 0;
        foreach (var t in toks)
        {
            if (t.Text == "(") depth++;
            if (t.Text == ")") depth--;
            if (t.Is("BEGIN")) begins++;
            if (t.Is("END") && begins > 0) begins--;
            if (depth == 0 && begins == 0 && (t.Text == ";" || t.Is("GO"))) { yield return cur; cur = new List<Tok>(); continue; }
            // T-SQL needs no ';' between statements: a SET outside an UPDATE starts a new one.
            if (depth == 0 && t.Is("SET") && cur.Any(x => x.Kind != K.Space) && !cur.First(x => x.Kind != K.Space).Is("UPDATE")) { yield return cur; cur = new List<Tok>(); }
            cur.Add(t);
        }
        yield return cur;
    }

    static readonly Dictionary<string, string> Types = new(StringComparer.OrdinalIgnoreCase)
    {
        ["nvarchar"] = "citext", ["varchar"] = "citext", ["nchar"] = "citext", ["char"] = "citext", ["ntext"] = "citext", ["text"] = "citext",
        ["sysname"] = "citext", ["datetime"] = "timestamp(3)", ["smalldatetime"] = "timestamp(0)", ["datetime2"] = "timestamp", ["bit"] = "boolean",
        ["money"] = "numeric(19,4)", ["smallmoney"] = "numeric(10,4)", ["float"] = "float8", ["tinyint"] = "smallint", ["uniqueidentifier"] = "uuid",
        ["image"] = "bytea", ["varbinary"] = "bytea", ["int"] = "int", ["integer"] = "int", ["bigint"] = "bigint", ["smallint"] = "smallint",
        ["decimal"] = "decimal", ["numeric"] = "numeric", ["real"] = "real", ["date"] = "date",
    };

    static bool IsName(Tok t) => t.Kind == K.Word || t.Kind == K.Quoted;

    /// <summary>Rewrites one statement, given as tokens.</summary>
    static string Rewrite(List<Tok> input)
    {
        var t = input.Where(x => x.Kind != K.Space).ToList();
        bool ddl = t.Count > 1 && (t[0].Is("CREATE") || t[0].Is("ALTER")) && t[1].Is("TABLE");
        var o = new List<string>();
        var limits = new Stack<(int Depth, string Limit)>();
        int depth = 0;
        for (int i = 0; i < t.Count; i++)
        {
            var x = t[i];
            Tok Next(int n = 1) => i + n < t.Count ? t[i + n] : new Tok(K.Space, "");
            // three-part names: catalog.schema.object -> "catalog".object; dbo.object -> object
            if (IsName(x) && Next().Text == "." && (Next(2).Is("dbo") || Next(2).Text == "\"dbo\"") && Next(3).Text == "." && IsName(Next(4)))
            {
                o.Add($"\"{SchemaOf(Unquote(x))}\"." + Next(4).Text); i += 4; continue;
            }
            if ((x.Is("dbo") || x.Text == "\"dbo\"") && Next().Text == ".") { i++; continue; }
            if (x.Text == "(") depth++;
            if (x.Text == ")")
            {
                while (limits.Count > 0 && limits.Peek().Depth == depth) o.Add(limits.Pop().Limit);
                depth--;
            }
            if (x.Kind == K.Param && x.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase)) { o.Add("lastval()"); continue; }
            if (x.Kind == K.Word)
            {
                string w = x.Text.ToUpperInvariant();
                if (w == "TOP")
                {
                    int j = i + 1;
                    string n;
                    if (t[j].Text == "(") { n = t[j + 1].Text; j += 3; } else { n = t[j].Text; j++; }
                    limits.Push((depth, " LIMIT " + n));
                    i = j - 1; continue;
                }
                if (w is "DATEDIFF" or "DATEADD" or "DATEPART" or "DATENAME" && Next().Text == "(" && Next(2).Kind == K.Word)
                {
                    o.Add(x.Text.ToLowerInvariant() + "('" + Next(2).Text.ToLowerInvariant() + "'"); i += 2; depth++; continue;
                }
                if (w is "ISNULL") { o.Add("COALESCE"); continue; }
                if (w is "REPLICATE") { o.Add("repeat"); continue; }
                if (w is "SUM" && Next().Text == "(") { o.Add("tsql_sum"); continue; }
                if (w is "COUNT" && Next().Text == "(")
                {
                    int close = Close(t, i + 1);
                    o.Add("CAST(COUNT" + Rewrite(t.GetRange(i + 1, close - i)) + " AS int)"); i = close; continue;
                }
                if ((w is "CAST" or "CONVERT") && Next().Text == "(")
                {
                    int close = Close(t, i + 1);
                    var args = Args(t, i + 2, close);
                    List<Tok> expr, type;
                    if (w == "CAST")
                    {
                        int asAt = args[0].FindLastIndex(a => a.Is("AS"));
                        expr = args[0].GetRange(0, asAt); type = args[0].GetRange(asAt + 1, args[0].Count - asAt - 1);
                    }
                    else { type = args[0]; expr = args[1]; }
                    string e = Rewrite(expr), ty = type[0].Text.ToLowerInvariant();
                    o.Add(ty is "datetime" or "smalldatetime" or "datetime2" ? $"tsql_dt({e})" : ty == "date" ? $"tsql_dt({e})::date" :
                          $"CAST({e} AS {(Types.TryGetValue(ty, out var pt) ? pt : Rewrite(type))})");
                    i = close; continue;
                }
                if (w == "IDENTITY" && ddl)
                {
                    o.Add("GENERATED BY DEFAULT AS IDENTITY");
                    if (Next().Text == "(") i = Close(t, i + 1);
                    continue;
                }
                if (ddl && Types.TryGetValue(x.Text, out var dt) && i > 0 && IsName(t[i - 1]))
                {
                    o.Add(dt);
                    if (Next().Text == "(" && (Types[x.Text] == "citext" || Types[x.Text] == "bytea")) i = Close(t, i + 1);
                    continue;
                }
                if (w is "CLUSTERED" or "NONCLUSTERED") continue;
            }
            o.Add(x.Text);
        }
        while (limits.Count > 0) o.Add(limits.Pop().Limit);
        return string.Join(" ", o);
    }

    static int Close(List<Tok> t, int open)
    {
        int d = 0;
        for (int i = open; i < t.Count; i++)
        {
            if (t[i].Text == "(") d++;
            if (t[i].Text == ")" && --d == 0) return i;
        }
        throw new TdsException(102, "Incorrect syntax: missing ')'.");
    }

    static List<List<Tok>> Args(List<Tok> t, int from, int to)
    {
        var args = new List<List<Tok>> { new() };
        int d = 0;
        for (int i = from; i < to; i++)
        {
            if (t[i].Text == "(") d++;
            if (t[i].Text == ")") d--;
            if (d == 0 && t[i].Text == ",") { args.Add(new()); continue; }
            args[^1].Add(t[i]);
        }
        return args;
    }
}

/// <summary>Loads the T-SQL schema and seed scripts into an empty store, in file-name order.</summary>
static class Loader
{
    public static void LoadIfEmpty(string admin, string dir)
    {
        using var pg = new NpgsqlConnection(admin);
        pg.Open();
        using (var check = new NpgsqlCommand("SELECT count(*) FROM pg_namespace WHERE nspname = 'tsql'", pg))
            if ((long)check.ExecuteScalar() > 0) return;
        new NpgsqlCommand(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "tsql.sql")), pg).ExecuteNonQuery();
        foreach (var file in Directory.GetFiles(dir, "*.sql").OrderBy(f => f, StringComparer.Ordinal))
        {
            string catalog = "master";
            foreach (var batch in Regex.Split(File.ReadAllText(file), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                foreach (var stmt in Tsql.Translate(batch, ref catalog, pg))
                    try { new NpgsqlCommand(stmt, pg).ExecuteNonQuery(); }
                    catch (PostgresException e) { throw new Exception($"{Path.GetFileName(file)}: {e.MessageText}\n{stmt}"); }
            Console.WriteLine($"loaded {Path.GetFileName(file)}");
        }
    }
}
