// Stand-in for Microsoft SQL Server (not the vendor's code): runs the T-SQL batches Fennedex sends on SQLite.
// Batches (GO, DECLARE/SET/SELECT @v=, IF/ELSE, BEGIN..END, RETURN, PRINT, begin/commit tran), EXEC sp_executesql /
// sp_rename, CREATE TABLE/VIEW and ALTER TABLE with the declared T-SQL types kept as SQLite column types (e.g.
// varchar_50, decimal_10_2), IDENTITY, defaults, storage triggers that convert values as SQL Server stores them,
// BACKUP DATABASE (VACUUM INTO), and result sets typed from the declared types or the values.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn {
  public static class Engine {
    // Creates the database from the schema script when its file doesn't exist yet.
    public static void EnsureDatabase(string dbPath, string schemaPath) {
      if (File.Exists(dbPath)) return;
      var tmp = dbPath + ".new";
      foreach (var f in new[] { tmp, tmp + "-wal", tmp + "-shm" }) File.Delete(f);
      using (var s = Open(tmp, null))
        foreach (var batch in Session.SplitGo(File.ReadAllText(schemaPath)))
          try { s.Execute(batch, new List<SqlParam>()); }
          catch (SqlError e) { throw new InvalidOperationException("schema: " + e.Message + "\n  in: " + batch.Trim(), e); }
      File.Move(tmp, dbPath);
    }
    public static Session Open(string dbPath, string backupDir) => new Session(dbPath, backupDir);
  }

  public sealed class Session : IDisposable {
    sealed class Var { public object Value; public string Type; }
    sealed class Stmt { public List<Tok> T, Cond; public List<Stmt> Block; public Stmt Then, Else; }
    sealed class Col { public string Name, Type, Default; public bool NotNull, Identity; public long Seed = 1; }
    sealed class ReturnSignal : Exception { }

    readonly SqliteConnection con; readonly string backupDir; int tranCount;

    internal Session(string path, string backupDir) {
      this.backupDir = backupDir ?? Path.GetDirectoryName(Path.GetFullPath(path));
      con = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Pooling = false, DefaultTimeout = 60 }.ToString());
      con.Open();
      Translator.Register(con, () => this.backupDir, Path.GetFileNameWithoutExtension(path));
      Raw("PRAGMA journal_mode=WAL"); Raw("PRAGMA busy_timeout=60000");
    }
    public void Dispose() => con.Dispose();

    /// <summary>
    /// This server splits on GO itself, and only on a bare GO line. In SQL Server, GO is a client
    /// tool's separator, and the server reports a syntax error for it.
    /// </summary>
    public static IEnumerable<string> SplitGo(string sql) => Regex.Split(sql, @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase).Where(b => b.Trim() != "");

    public List<SqlResult> Execute(string sql, IList<SqlParam> parameters) {
      // One variable set, including the parameters, spans every GO batch of the call. In SQL
      // Server, a variable lives only for the batch that declares it.
      var vars = new Dictionary<string, Var>();
      foreach (var p in parameters) vars[p.Name.ToLowerInvariant()] = new Var { Value = FromClr(p.Value, p.Type) };
      var results = new List<SqlResult>(); int tran0 = tranCount;
      // If this call opened a transaction, any error rolls back the whole transaction. In SQL
      // Server, most errors leave an open transaction in place unless XACT_ABORT is on.
      try { foreach (var b in SplitGo(sql)) Run(b, vars, results); }
      catch (Exception) { if (tranCount > tran0) Rollback(); throw; }
      return results;
    }

    public void BeginTransaction() { if (tranCount++ == 0) Raw("BEGIN IMMEDIATE"); }
    public void Commit() {
      if (tranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
      if (--tranCount == 0) Raw("COMMIT");
    }
    public void Rollback() {
      if (tranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
      tranCount = 0; Raw("ROLLBACK");
    }

    // ---------------- batches
    void Run(string batch, Dictionary<string, Var> vars, List<SqlResult> results) {
      var t = Translator.Tokenize(batch); var stmts = new List<Stmt>();
      for (int i = 0; i < t.Count;) { var s = Parse(t, ref i); if (s != null) stmts.Add(s); }
      try { foreach (var s in stmts) Exec(s, vars, results); } catch (ReturnSignal) { }
    }

    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase) {
      "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "ELSE", "BEGIN", "END", "PRINT", "RETURN", "EXEC", "EXECUTE",
      "COMMIT", "ROLLBACK", "USE", "CREATE", "ALTER", "DROP", "BACKUP", "WHILE" };

    static Stmt Parse(List<Tok> t, ref int i) {
      while (i < t.Count && t[i].K == K.Semi) i++;
      if (i >= t.Count) return null;
      if (t[i].Is("BEGIN") && !(i + 1 < t.Count && t[i + 1].Is("TRAN", "TRANSACTION"))) {
        var b = new Stmt { Block = new() }; i++;
        while (true) {
          while (i < t.Count && t[i].K == K.Semi) i++;
          if (i >= t.Count) throw new SqlError(102, "Incorrect syntax near 'BEGIN'.", 15);
          if (t[i].Is("END")) { i++; return b; }
          b.Block.Add(Parse(t, ref i));
        }
      }
      if (t[i].Is("IF")) {
        int s = ++i; Read(t, ref i, true);
        var st = new Stmt { Cond = t.GetRange(s, i - s), Then = Parse(t, ref i) };
        int j = i; while (j < t.Count && t[j].K == K.Semi) j++;
        if (j < t.Count && t[j].Is("ELSE")) { i = j + 1; st.Else = Parse(t, ref i); }
        return st;
      }
      int s0 = i; Read(t, ref i, false);
      return new Stmt { T = t.GetRange(s0, i - s0) };
    }

    // Moves i past one statement (or an IF condition): T-SQL needs no ';', so a statement ends where the next begins.
    static void Read(List<Tok> t, ref int i, bool cond) {
      string kind = cond ? "IF" : t[i].V.ToUpperInvariant();
      if (kind == "BEGIN") { i += 2; return; }
      int d = 0, cases = 0; bool seenSet = false, seenSel = kind == "SELECT", seenValues = false;
      for (int j = cond ? i : i + 1; j < t.Count; j++) {
        var k = t[j];
        if (k.K == K.LP) d++; else if (k.K == K.RP) d--;
        if (d > 0) continue;
        if (k.K == K.Semi) { i = j; return; }
        if (k.K != K.Word) continue;
        string u = k.V.ToUpperInvariant();
        if (u == "CASE") { cases++; continue; }
        if (cases > 0 && u is "END" or "ELSE" or "WHEN" or "THEN") { if (u == "END") cases--; continue; }
        if (kind == "CREATE") continue;
        if (u == "VALUES") seenValues = true;
        if (u == "SELECT" && (!seenSel && !seenValues && kind is "INSERT" or "WITH" || t[j - 1].Is("UNION", "ALL", "EXCEPT", "INTERSECT"))) { seenSel = true; continue; }
        if (u == "SET" && kind == "UPDATE" && !seenSet) { seenSet = true; continue; }
        if (Starts.Contains(u)) { i = j; return; }
      }
      i = t.Count;
    }

    void Exec(Stmt s, Dictionary<string, Var> vars, List<SqlResult> results) {
      if (s.Block != null) { foreach (var b in s.Block) Exec(b, vars, results); return; }
      if (s.Cond != null) {
        var c = new List<Tok> { new(K.Word, "CASE"), new(K.Word, "WHEN") }; c.AddRange(s.Cond); c.AddRange(Translator.Tokenize("THEN 1 ELSE 0 END"));
        if (Equals(Eval(c, vars), 1L)) Exec(s.Then, vars, results); else if (s.Else != null) Exec(s.Else, vars, results);
        return;
      }
      var t = s.T;
      switch (t[0].V.ToUpperInvariant()) {
        case "SELECT" when t.Count > 2 && t[1].K == K.Var && t[2].V == "=": AssignSelect(t, vars); return;
        case "SELECT": case "INSERT": case "UPDATE": case "DELETE": case "WITH": results.Add(Query(t, vars)); return;
        case "DECLARE":
          foreach (var d in Translator.SplitTop(t.GetRange(1, t.Count - 1))) {
            int eq = d.FindIndex(k => k.V == "="); int ts = d.Count > 1 && d[1].Is("AS") ? 2 : 1;
            // A second DECLARE of the same name silently replaces the variable, unlike SQL Server,
            // which raises error 134 for a name already declared in the batch.
            var v = vars[d[0].V.ToLowerInvariant()] = new Var { Type = Translator.TypeText(d.GetRange(ts, (eq < 0 ? d.Count : eq) - ts)) };
            if (eq > 0) Assign(vars, d[0].V, Eval(d.GetRange(eq + 1, d.Count - eq - 1), vars));
          }
          return;
        case "SET": if (t.Count > 3 && t[1].K == K.Var && t[2].V == "=") Assign(vars, t[1].V, Eval(t.GetRange(3, t.Count - 3), vars)); return; // SET options: ignored
        case "PRINT": results.Add(new SqlResult { Messages = { Translator.Text(Eval(t.GetRange(1, t.Count - 1), vars)) ?? "" } }); return;
        case "RETURN": throw new ReturnSignal();
        case "BEGIN": BeginTransaction(); return;
        case "COMMIT": Commit(); return;
        case "ROLLBACK": Rollback(); return;
        case "EXEC": case "EXECUTE": Proc(t, vars, results); return;
        case "CREATE": Create(t); return;
        case "ALTER": Alter(t); return;
        case "DROP": Raw(Translator.Join(Translator.Rewrite(t, null))); return;
        case "BACKUP": Backup(t, vars, results); return;
        // USE leaves the session on its one database, unlike SQL Server, which switches the
        // current database.
        case "USE": return;
        // Any other statement start, such as WHILE, ends here with error 156, unlike SQL Server,
        // which runs WHILE loops.
        default: throw new SqlError(156, $"Incorrect syntax near the keyword '{t[0].V}'.", 15);
      }
    }

    void Assign(Dictionary<string, Var> vars, string name, object value) {
      if (!vars.TryGetValue(name.ToLowerInvariant(), out var v)) throw Undeclared(name);
      v.Value = v.Type == null ? value : Translator.Conv(value, v.Type);
    }
    static SqlError Undeclared(string name) => new(137, $"Must declare the scalar variable \"{name}\".", 15);

    object Eval(List<Tok> expr, Dictionary<string, Var> vars) {
      var t = new List<Tok> { new(K.Word, "SELECT") }; t.AddRange(expr);
      var r = Sql(t, vars); return r.rows.Count > 0 && r.rows[0][0] is not DBNull ? r.rows[0][0] : null;
    }

    // SELECT @a = x, @b = y FROM ...: the last row sets the variables; no row leaves them as they were.
    void AssignSelect(List<Tok> t, Dictionary<string, Var> vars) {
      int from = Translator.FindTop(t, k => k.Is("FROM")); if (from < 0) from = t.Count;
      var items = Translator.SplitTop(t.GetRange(1, from - 1));
      var q = new List<Tok> { t[0] };
      foreach (var it in items) { if (q.Count > 1) q.Add(new Tok(K.Comma, ",")); q.AddRange(it.Skip(2)); }
      q.AddRange(t.Skip(from));
      foreach (var row in Sql(q, vars).rows)
        for (int c = 0; c < items.Count; c++) Assign(vars, items[c][0].V, row[c] is DBNull ? null : row[c]);
    }

    // ---------------- queries
    (List<Tok> final, List<string> names, string[] decl, List<object[]> rows, long affected) Sql(List<Tok> t, Dictionary<string, Var> vars) {
      var final = Translator.Rewrite(ColLength(t), sql => Sql(Translator.Tokenize(sql), vars).names);
      using var cmd = con.CreateCommand();
      cmd.CommandText = Translator.Join(final);
      foreach (var name in final.Where(k => k.K == K.Var).Select(k => k.V.ToLowerInvariant()).Distinct()) {
        if (!vars.TryGetValue(name, out var v)) throw Undeclared(name);
        cmd.Parameters.AddWithValue(name, v.Value ?? DBNull.Value);
      }
      try {
        using var r = cmd.ExecuteReader();
        var names = new List<string>(); var decl = new string[r.FieldCount]; var rows = new List<object[]>();
        for (int i = 0; i < r.FieldCount; i++) { names.Add(r.GetName(i)); decl[i] = r.GetDataTypeName(i); }
        while (r.Read()) { var row = new object[r.FieldCount]; r.GetValues(row); rows.Add(row); }
        return (final, names, decl, rows, r.RecordsAffected);
      } catch (SqliteException e) { throw Map(e); }
    }

    SqlResult Query(List<Tok> t, Dictionary<string, Var> vars) {
      var (final, names, decl, rows, affected) = Sql(t, vars);
      if (names.Count == 0) return new SqlResult { RecordsAffected = affected };
      var unnamed = Translator.Unnamed(final, names.Count);
      var res = new SqlResult { Columns = new(), Rows = rows };
      for (int c = 0; c < names.Count; c++) {
        // Declared types are ours (lower case); otherwise SQLite names the first value's storage class (INTEGER for IDENTITY too).
        var type = decl[c] != null && decl[c] == decl[c].ToLowerInvariant() ? Decode(decl[c]) : null;
        var ci = type != null ? TypeOf(type) : new ColumnInfo { Type = Infer(rows, c, decl[c]) };
        ci.Name = unnamed != null && unnamed[c] ? "" : names[c];
        var m = type == null ? null : Regex.Match(type, @"^n?char\((\d+)\)$");
        int pad = m != null && m.Success ? int.Parse(m.Groups[1].Value) : 0;
        foreach (var row in rows) row[c] = ToClr(row[c], ci, pad);
        res.Columns.Add(ci);
      }
      return res;
    }

    static ColumnInfo TypeOf(string t) {
      string b = Regex.Match(t, "^[a-z0-9]+").Value; var a = Regex.Matches(t, @"\d+").Select(m => m.Value).ToList();
      return b switch {
        "int" or "smallint" or "tinyint" or "integer" => new ColumnInfo { Type = SqlType.Int }, "bigint" => new ColumnInfo { Type = SqlType.BigInt },
        "date" => new ColumnInfo { Type = SqlType.Date }, "datetime" or "datetime2" or "smalldatetime" => new ColumnInfo { Type = SqlType.DateTime },
        "time" => new ColumnInfo { Type = SqlType.Time }, "bit" => new ColumnInfo { Type = SqlType.Bit },
        "decimal" or "numeric" => new ColumnInfo { Type = SqlType.Decimal, Precision = a.Count > 0 ? byte.Parse(a[0]) : (byte)18, Scale = a.Count > 1 ? byte.Parse(a[1]) : (byte)0 },
        "money" => new ColumnInfo { Type = SqlType.Decimal, Precision = 19, Scale = 4 }, "float" or "real" => new ColumnInfo { Type = SqlType.Float },
        "varbinary" or "binary" or "image" => new ColumnInfo { Type = SqlType.VarBinary }, _ => new ColumnInfo { Type = SqlType.NVarChar } };
    }

    /// <summary>
    /// Columns without a declared type are typed from their values, so a text value shaped like
    /// yyyy-MM-dd comes back as a date. SQL Server instead types an expression from its operands,
    /// whatever the rows hold.
    /// </summary>
    static SqlType Infer(List<object[]> rows, int c, string hint) {
      bool any = false, lng = true, num = true, blob = true, date = true, dt = true, big = false;
      foreach (var row in rows) {
        var v = row[c]; if (v is DBNull) continue; any = true;
        lng &= v is long; num &= v is long or double; blob &= v is byte[];
        var s = v as string; date &= s != null && Regex.IsMatch(s, @"^\d{4}-\d{2}-\d{2}$"); dt &= s != null && Regex.IsMatch(s, @"^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}$");
        if (v is long l && (l > int.MaxValue || l < int.MinValue)) big = true;
      }
      return !any ? (hint == "INTEGER" ? SqlType.Int : hint == "REAL" ? SqlType.Float : SqlType.NVarChar) : lng ? (big ? SqlType.BigInt : SqlType.Int) : num ? SqlType.Float : blob ? SqlType.VarBinary : date ? SqlType.Date : dt ? SqlType.DateTime : SqlType.NVarChar;
    }

    static object ToClr(object v, ColumnInfo ci, int pad) {
      if (v is DBNull) return v;
      switch (ci.Type) {
        case SqlType.Int: return Convert.ToInt32(Translator.Number(v, true));
        case SqlType.BigInt: return (long)Translator.Number(v, true);
        case SqlType.Date: return Translator.ToDate(v).Value.Date;
        case SqlType.DateTime: return Translator.ToDate(v).Value;
        case SqlType.Time: return Translator.ToDate(v).Value.TimeOfDay;
        case SqlType.Bit: return (long)Translator.Conv(v, "bit") != 0;
        case SqlType.Decimal: return Math.Round(Convert.ToDecimal(Translator.Number(v, false)), ci.Scale, MidpointRounding.AwayFromZero);
        case SqlType.Float: return Convert.ToDouble(Translator.Number(v, false));
        case SqlType.VarBinary: return v as byte[] ?? Encoding.UTF8.GetBytes(Translator.Text(v));
        default: var s = Translator.Text(v); return s.Length < pad ? s.PadRight(pad) : s;
      }
    }

    // A DateTime at midnight is bound as a date, so that BETWEEN on a date column keeps its first day.
    static object FromClr(object v, SqlType t) => v switch {
      null or DBNull => null, bool b => b ? 1L : 0L, int i => (long)i, short i => (long)i, byte i => (long)i, decimal m => (double)m, float f => (double)f,
      DateTime d => t == SqlType.Date || d.TimeOfDay == TimeSpan.Zero ? Translator.DateText(d) : Translator.DateTimeText(d), TimeSpan ts => Translator.TimeText(ts), _ => v };

    static SqlError Map(SqliteException e) {
      var m = Regex.Match(e.Message, @"'(.*)'\.?$", RegexOptions.Singleline); var msg = m.Success ? m.Groups[1].Value : e.Message;
      Match x;
      if ((x = Regex.Match(msg, @"no such table: (?:\w+\.)?(.+)")).Success) return new SqlError(208, $"Invalid object name '{x.Groups[1].Value}'.");
      if ((x = Regex.Match(msg, @"no such column: (.+)")).Success) return new SqlError(207, $"Invalid column name '{x.Groups[1].Value}'.");
      if ((x = Regex.Match(msg, @"ambiguous column name: (.+)")).Success) return new SqlError(209, $"Ambiguous column name '{x.Groups[1].Value}'.");
      // The database name in this message is fixed, unlike SQL Server, which names the database
      // the table belongs to.
      if ((x = Regex.Match(msg, @"NOT NULL constraint failed: (\w+)\.(\w+)")).Success) return new SqlError(515, $"Cannot insert the value NULL into column '{x.Groups[2].Value}', table 'G5.dbo.{x.Groups[1].Value}'; column does not allow nulls. INSERT fails.");
      if ((x = Regex.Match(msg, @"no such function: (\w+)")).Success) return new SqlError(195, $"'{x.Groups[1].Value}' is not a recognized built-in function name.", 15);
      if ((x = Regex.Match(msg, @"(?:table|view) (\S+) already exists")).Success) return new SqlError(2714, $"There is already an object named {x.Groups[1].Value} in the database.");
      if (msg.Contains("syntax error") || msg.StartsWith("near ")) return new SqlError(102, "Incorrect syntax: " + msg, 15);
      if (msg.StartsWith("Conversion failed when converting date")) return new SqlError(241, msg);
      if (msg.StartsWith("Conversion failed")) return new SqlError(245, msg);
      if (msg.StartsWith("Error converting")) return new SqlError(8114, msg);
      // Other SQLite failures, such as UNIQUE constraint violations, become error 50000. SQL
      // Server raises 2627 or 2601 for duplicate keys.
      return new SqlError(50000, msg);
    }

    void Raw(string sql, params (string, object)[] ps) {
      using var cmd = con.CreateCommand(); cmd.CommandText = sql;
      foreach (var (n, v) in ps) cmd.Parameters.AddWithValue(n, v ?? DBNull.Value);
      try { cmd.ExecuteNonQuery(); } catch (SqliteException e) { throw Map(e); }
    }
    object Scalar(string sql, params (string, object)[] ps) {
      using var cmd = con.CreateCommand(); cmd.CommandText = sql;
      foreach (var (n, v) in ps) cmd.Parameters.AddWithValue(n, v ?? DBNull.Value);
      var r = cmd.ExecuteScalar(); return r is DBNull ? null : r;
    }

    // ---------------- procedures
    void Proc(List<Tok> t, Dictionary<string, Var> vars, List<SqlResult> results) {
      int j = 1; if (t[j].K == K.Var && t.Count > j + 1 && t[j + 1].V == "=") j += 2;
      string name = t[j].V; while (j + 2 < t.Count && t[j + 1].K == K.Dot) { j += 2; name = t[j].V; }
      var args = j + 1 < t.Count ? Translator.SplitTop(t.GetRange(j + 1, t.Count - j - 1)) : new List<List<Tok>>();
      var named = args.Where(a => a.Count > 2 && a[0].K == K.Var && a[1].V == "=").ToDictionary(a => a[0].V.ToLowerInvariant(), a => a.Skip(2).ToList());
      var pos = args.Where(a => !(a.Count > 2 && a[0].K == K.Var && a[1].V == "=")).ToList();
      object Arg(int i, string n) => named.TryGetValue(n, out var a) ? Eval(a, vars) : i < pos.Count ? Eval(pos[i], vars) : null;
      switch (name.ToLowerInvariant()) {
        // Extended properties are accepted and dropped, unlike SQL Server, which stores them for
        // sys.extended_properties.
        case "sp_addextendedproperty": case "sp_dropextendedproperty": case "sp_updateextendedproperty": return;
        case "sp_executesql": {
          var inner = new Dictionary<string, Var>(); var sql = Translator.Text(Arg(0, "@stmt")) ?? "";
          var decl = Translator.Text(Arg(1, "@params")) ?? ""; int i = 2;
          foreach (var d in Translator.SplitTop(Translator.Tokenize(decl)).Where(d => d.Count > 0)) {
            // OUTPUT markers are skipped, and no value flows back to the caller's variables,
            // unlike SQL Server, which copies OUTPUT parameters back.
            var type = Translator.TypeText(d.Skip(1).TakeWhile(k => k.V != "=" && !k.Is("OUTPUT", "OUT")));
            var n = d[0].V.ToLowerInvariant();
            inner[n] = new Var { Type = type, Value = Translator.Conv(named.TryGetValue(n, out var a) ? Eval(a, vars) : i < pos.Count ? Eval(pos[i++], vars) : null, type) };
          }
          Run(sql, inner, results); return;
        }
        case "sp_rename": Rename(Translator.Text(Arg(0, "@objname")), Translator.Text(Arg(1, "@newname")), Translator.Text(Arg(2, "@objtype"))); results.Add(new SqlResult { Messages = { "Caution: Changing any part of an object name could break scripts and stored procedures." } }); return;
        default: throw new SqlError(2812, $"Could not find stored procedure '{name}'.");
      }
    }

    void Rename(string obj, string newName, string type) {
      var parts = obj.Split('.').Select(p => p.Trim('[', ']')).ToArray();
      if (type != null && type.Equals("COLUMN", StringComparison.OrdinalIgnoreCase)) {
        var table = parts.Length >= 2 ? Table(parts[^2]) : null;
        var col = table == null ? null : Columns(table).FirstOrDefault(c => c.Name.Equals(parts[^1], StringComparison.OrdinalIgnoreCase));
        if (col == null) throw new SqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (COLUMN) is wrong.", 11);
        if (col.Name == newName) return;
        if (col.Name.Equals(newName, StringComparison.OrdinalIgnoreCase)) { Raw($"ALTER TABLE \"{table}\" RENAME COLUMN \"{col.Name}\" TO \"{newName}__\""); col.Name = newName + "__"; }
        Raw($"ALTER TABLE \"{table}\" RENAME COLUMN \"{col.Name}\" TO \"{newName}\""); Retrigger(table);
      } else {
        // Only tables are looked up, so renaming a view or other object fails with 15248, unlike
        // sp_rename in SQL Server.
        var table = Table(parts[^1]) ?? throw new SqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (OBJECT) is wrong.", 11);
        Raw($"ALTER TABLE \"{table}\" RENAME TO \"{newName}\""); Retrigger(newName);
      }
    }

    // COL_LENGTH('table', 'column') is answered from the catalog before the statement runs.
    List<Tok> ColLength(List<Tok> t) {
      var o = new List<Tok>();
      for (int i = 0; i < t.Count; i++) {
        if (t[i].Is("COL_LENGTH") && i + 5 < t.Count && t[i + 2].K == K.Str && t[i + 4].K == K.Str) {
          var table = Table(t[i + 2].V.Split('.').Last().Trim('[', ']'));
          var c = table == null ? null : Columns(table).FirstOrDefault(x => x.Name.Equals(t[i + 4].V, StringComparison.OrdinalIgnoreCase));
          o.Add(c == null ? new Tok(K.Word, "NULL") : new Tok(K.Num, Length(c.Type).ToString())); i += 5; continue;
        }
        o.Add(t[i]);
      }
      return o;
    }
    static int Length(string type) {
      var m = Regex.Match(type, @"^(\w+)(?:\((\w+))?"); string b = m.Groups[1].Value, a = m.Groups[2].Value;
      if (a == "max") return -1;
      int n = int.TryParse(a, out var x) ? x : 1;
      // decimal and numeric always give 9, and time always gives 5. In SQL Server the length
      // follows the precision: 5 to 17 bytes for decimal and 3 to 5 for time.
      return b switch { "int" or "integer" => 4, "bigint" or "float" or "datetime" => 8, "smallint" => 2, "tinyint" or "bit" => 1, "date" => 3, "time" => 5, "decimal" or "numeric" => 9,
        "nvarchar" or "nchar" => 2 * n, "text" or "ntext" => 16, _ => n };
    }

    // ---------------- schema
    string Table(string name) => Scalar("SELECT name FROM sqlite_master WHERE type = 'table' AND name = @n COLLATE NOCASE", ("@n", name)) as string;

    List<Col> Columns(string table) {
      var r = new List<Col>();
      using var cmd = con.CreateCommand(); cmd.CommandText = $"PRAGMA table_info(\"{table}\")";
      using var rd = cmd.ExecuteReader();
      while (rd.Read()) {
        var decl = rd.GetString(2).ToLowerInvariant(); bool ident = rd.GetInt64(5) > 0 && decl == "integer";
        r.Add(new Col { Name = rd.GetString(1), Type = ident ? "int" : Decode(decl), NotNull = rd.GetInt64(3) != 0, Default = rd.IsDBNull(4) ? null : rd.GetString(4), Identity = ident });
      }
      return r;
    }

    // SQLite reports the plain names INT, TEXT and REAL in capitals, like its own storage classes: those get a "_x" mark.
    static string Encode(string type) => Regex.Replace(type, @"[()\s]+", "_").Replace(',', '_').TrimEnd('_') + (Regex.IsMatch(type, "binary|image") ? "_blob" : type is "int" or "text" or "real" ? "_x" : "");
    static string Decode(string decl) {
      var p = decl.Replace("_blob", "").Replace("_x", "").Split('_');
      return p.Length == 1 ? p[0] : p[0] + "(" + string.Join(",", p.Skip(1)) + ")";
    }
    static bool Textual(string type) => Regex.IsMatch(type, "char|text|date|time");
    static bool NeedsFix(string type) => Regex.IsMatch(type, "^(int|bigint|smallint|tinyint|bit|decimal|numeric|money|float|real|date|datetime|datetime2|smalldatetime|time)\\b");

    static string Def(Col c) => $"\"{c.Name}\" " + (c.Identity ? "integer PRIMARY KEY AUTOINCREMENT" : Encode(c.Type)) + (c.NotNull ? " NOT NULL" : "")
      + (c.Default != null ? " DEFAULT (" + c.Default + ")" : "") + (!c.Identity && Textual(c.Type) ? " COLLATE TSQL" : "");

    static Col ParseCol(List<Tok> d) {
      var c = new Col { Name = d[0].V }; int i = 2;
      var type = new List<Tok> { d[1] };
      if (i < d.Count && d[i].K == K.LP) { int e = Translator.Close(d, i); type.AddRange(d.GetRange(i, e - i + 1)); i = e + 1; }
      c.Type = Translator.TypeText(type);
      // Only the IDENTITY seed, NOT NULL and DEFAULT are kept. The identity increment and
      // column-level PRIMARY KEY, UNIQUE, CHECK and REFERENCES clauses are passed over, unlike SQL
      // Server, which applies them.
      for (; i < d.Count; i++) {
        if (d[i].Is("IDENTITY")) { c.Identity = true; if (i + 1 < d.Count && d[i + 1].K == K.LP) { c.Seed = long.Parse(d[i + 2].V); i = Translator.Close(d, i + 1); } }
        else if (d[i].Is("NOT") && i + 1 < d.Count && d[i + 1].Is("NULL")) { c.NotNull = true; i++; }
        else if (d[i].Is("CONSTRAINT", "COLLATE")) i++;
        else if (d[i].Is("DEFAULT")) {
          int e = d[i + 1].K == K.LP ? Translator.Close(d, i + 1) : d[i + 1].V == "-" ? i + 2 : i + 1;
          c.Default = Translator.Join(Translator.Rewrite(d.GetRange(i + 1, e - i), null)); i = e;
        }
      }
      return c;
    }

    static int SkipDbo(List<Tok> t, int i) => i + 1 < t.Count && t[i].IsName && t[i].V.Equals("dbo", StringComparison.OrdinalIgnoreCase) && t[i + 1].K == K.Dot ? i + 2 : i;

    /// <summary>
    /// CREATE DATABASE always fails with error 262, whatever the caller's rights, unlike SQL
    /// Server.
    /// </summary>
    void Create(List<Tok> t) {
      int n = SkipDbo(t, 2); string name = t[n].V;
      if (t[1].Is("TABLE")) {
        // Table-level PRIMARY KEY, UNIQUE, FOREIGN KEY and CHECK constraints are left out of the
        // created table, unlike SQL Server, which enforces them.
        var defs = Translator.SplitTop(t.GetRange(n + 2, Translator.Close(t, n + 1) - n - 2))
          .Where(d => d.Count > 1 && !d[0].Is("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK")).Select(ParseCol).ToList();
        Raw($"CREATE TABLE \"{name}\" ({string.Join(", ", defs.Select(Def))})");
        foreach (var c in defs.Where(c => c.Identity && c.Seed != 1)) Raw("INSERT INTO sqlite_sequence (name, seq) VALUES (@n, @s)", ("@n", name), ("@s", c.Seed - 1));
        Retrigger(name);
      } else if (t[1].Is("VIEW")) {
        int a = t.FindIndex(n, k => k.Is("AS"));
        Raw($"CREATE VIEW \"{name}\" AS " + Translator.Join(Translator.Rewrite(t.GetRange(a + 1, t.Count - a - 1), null)));
      } else if (t[1].Is("DATABASE")) throw new SqlError(262, "CREATE DATABASE permission denied in database 'master'.", 14);
      else Raw(Translator.Join(Translator.Rewrite(t, null)));
    }

    void Alter(List<Tok> t) {
      if (!t[1].Is("TABLE")) return; // ALTER LOGIN / DATABASE: nothing to do here
      int n = SkipDbo(t, 2); var table = Table(t[n].V) ?? throw new SqlError(4902, $"Cannot find the object \"{t[n].V}\" because it does not exist or you do not have permissions.");
      // Only ADD is understood, so ALTER COLUMN and DROP COLUMN fail here with error 102, unlike
      // SQL Server.
      if (!t[n + 1].Is("ADD")) throw new SqlError(102, $"Incorrect syntax near '{t[n + 1].V}'.", 15);
      var rest = t.GetRange(n + 2, t.Count - n - 2);
      // Apart from DEFAULT ... FOR, added PRIMARY KEY, UNIQUE, FOREIGN KEY and CHECK constraints
      // have no effect, unlike SQL Server.
      int df = rest.FindIndex(k => k.Is("DEFAULT")), fr = rest.FindIndex(k => k.Is("FOR"));
      if (rest[0].Is("CONSTRAINT") && df >= 0 && fr > df) { // ADD CONSTRAINT name DEFAULT (x) FOR col: rebuild the table with the default
        var cols = Columns(table); var col = cols.FirstOrDefault(c => c.Name.Equals(rest[fr + 1].V, StringComparison.OrdinalIgnoreCase))
          ?? throw new SqlError(1752, $"Column '{rest[fr + 1].V}' in table '{table}' is invalid for creating a default constraint.");
        col.Default = Translator.Join(Translator.Rewrite(rest.GetRange(df + 1, fr - df - 1), null));
        var seq = Scalar("SELECT seq FROM sqlite_sequence WHERE name = @n", ("@n", table));
        Raw($"CREATE TABLE \"{table}__new\" ({string.Join(", ", cols.Select(Def))})");
        Raw($"INSERT INTO \"{table}__new\" SELECT * FROM \"{table}\"");
        Raw($"DROP TABLE \"{table}\""); Raw("PRAGMA legacy_alter_table=ON");
        Raw($"ALTER TABLE \"{table}__new\" RENAME TO \"{table}\""); Raw("PRAGMA legacy_alter_table=OFF");
        if (seq != null) { Raw("DELETE FROM sqlite_sequence WHERE name = @n", ("@n", table)); Raw("INSERT INTO sqlite_sequence (name, seq) VALUES (@n, @s)", ("@n", table), ("@s", seq)); }
      } else if (!rest[0].Is("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"))
        foreach (var d in Translator.SplitTop(rest)) Raw($"ALTER TABLE \"{table}\" ADD COLUMN {Def(ParseCol(d))}");
      Retrigger(table);
    }

    // After each INSERT/UPDATE, values are stored as SQL Server would store them in the declared type ('' -> 0, dates as yyyy-MM-dd, ...).
    void Retrigger(string table) {
      Raw($"DROP TRIGGER IF EXISTS \"{table}__i\""); Raw($"DROP TRIGGER IF EXISTS \"{table}__u\"");
      var fix = Columns(table).Where(c => !c.Identity && NeedsFix(c.Type)).Select(c => $"\"{c.Name}\" = tfix('{c.Type}', \"{c.Name}\")").ToList();
      if (fix.Count == 0) return;
      var body = $"BEGIN UPDATE \"{table}\" SET {string.Join(", ", fix)} WHERE rowid = NEW.rowid; END";
      Raw($"CREATE TRIGGER \"{table}__i\" AFTER INSERT ON \"{table}\" {body}");
      Raw($"CREATE TRIGGER \"{table}__u\" AFTER UPDATE ON \"{table}\" {body}");
    }

    // BACKUP DATABASE x TO DISK = path: a consistent copy of the database file at path (Windows separators become '/').
    void Backup(List<Tok> t, Dictionary<string, Var> vars, List<SqlResult> results) {
      int disk = t.FindIndex(k => k.Is("DISK")); if (disk < 0) throw new SqlError(102, "Incorrect syntax near 'BACKUP'.", 15);
      int with = Translator.FindTop(t, k => k.Is("WITH"), disk); if (with < 0) with = t.Count;
      var path = Translator.Text(Eval(t.GetRange(disk + 2, with - disk - 2), vars)) ?? "";
      if (tranCount > 0) throw new SqlError(3021, "Cannot perform a backup or restore operation within a transaction.");
      var p = path.Replace('\\', '/'); if (Regex.IsMatch(p, "^[A-Za-z]:/")) p = p[2..];
      // An existing file at the path is replaced and the WITH options are not read. SQL Server, by
      // default, appends a backup set to existing media.
      try {
        if (File.Exists(p)) File.Delete(p);
        Raw("VACUUM INTO @p", ("@p", p));
      } catch (Exception e) when (e is SqlError or IOException or UnauthorizedAccessException) {
        throw new SqlError(3201, $"Cannot open backup device '{path}'. Operating system error 3(The system cannot find the path specified.).");
      }
      results.Add(new SqlResult { Messages = { $"BACKUP DATABASE successfully processed {new FileInfo(p).Length / 8192} pages." } });
    }
  }
}
