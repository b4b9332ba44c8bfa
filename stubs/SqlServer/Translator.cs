// Stand-in for Microsoft SQL Server (not the vendor's code): turns the T-SQL that Fennedex sends into SQLite SQL
// (tokens, dbo./[..] names, TOP, CAST/CONVERT, string +, OUTPUT, table hints, UPDATE..FROM, PIVOT) and gives the
// SQLite connection the T-SQL functions, conversions and the case- and trailing-space-blind collation "TSQL".
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn {
  enum K { Word, QId, Str, Num, Var, Op, LP, RP, Comma, Semi, Dot }

  sealed class Tok {
    public K K; public string V;
    public Tok(K k, string v) { K = k; V = v; }
    public bool Is(params string[] ws) => K == K.Word && ws.Any(w => w.Equals(V, StringComparison.OrdinalIgnoreCase));
    public bool IsName => K == K.Word || K == K.QId;
    public override string ToString() => K switch {
      K.QId => "\"" + V.Replace("\"", "\"\"") + "\"", K.Str => "'" + V.Replace("'", "''") + "'", K.Var => V.ToLowerInvariant(), _ => V };
  }

  static class Translator {
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

    public static List<Tok> Tokenize(string s) {
      var t = new List<Tok>(); int i = 0, n = s.Length;
      while (i < n) {
        char c = s[i];
        if (char.IsWhiteSpace(c)) { i++; continue; }
        if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
        if (c == '/' && i + 1 < n && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal); i = e < 0 ? n : e + 2; continue; }
        if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; c = '\''; }
        if (c == '\'' || c == '[' || c == '"') {
          char close = c == '[' ? ']' : c; var sb = new StringBuilder(); i++;
          while (true) {
            if (i >= n) throw new SqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.", 15);
            if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
            sb.Append(s[i++]);
          }
          t.Add(new Tok(c == '\'' ? K.Str : K.QId, sb.ToString())); continue;
        }
        int st = i;
        if (char.IsDigit(c) || c == '.' && i + 1 < n && char.IsDigit(s[i + 1])) {
          while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
          if (i + 1 < n && (s[i] == 'e' || s[i] == 'E') && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+')) { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
          t.Add(new Tok(K.Num, s[st..i])); continue;
        }
        if (char.IsLetter(c) || c == '_' || c == '#' || c == '@') {
          i++; while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '@' || s[i] == '$')) i++;
          t.Add(new Tok(c == '@' ? K.Var : K.Word, s[st..i])); continue;
        }
        string two = i + 1 < n ? s.Substring(i, 2) : "";
        if (two is "<=" or ">=" or "<>" or "!=" or "||") { t.Add(new Tok(K.Op, two)); i += 2; continue; }
        i++;
        t.Add(c switch { '(' => new Tok(K.LP, "("), ')' => new Tok(K.RP, ")"), ',' => new Tok(K.Comma, ","), ';' => new Tok(K.Semi, ";"), '.' => new Tok(K.Dot, "."), _ => new Tok(K.Op, c.ToString()) });
      }
      return t;
    }

    public static int Close(List<Tok> t, int i) {
      for (int d = 0; i < t.Count; i++) { if (t[i].K == K.LP) d++; else if (t[i].K == K.RP && --d == 0) return i; }
      throw new SqlError(102, "Incorrect syntax near '('.", 15);
    }
    // Splits on commas outside parentheses.
    public static List<List<Tok>> SplitTop(List<Tok> t) {
      var r = new List<List<Tok>> { new() }; int d = 0;
      foreach (var k in t) {
        if (k.K == K.LP) d++; else if (k.K == K.RP) d--;
        if (k.K == K.Comma && d == 0) r.Add(new()); else r[^1].Add(k);
      }
      return r;
    }
    // Index of the first token at depth 0 (from 'from') that satisfies f, or -1.
    public static int FindTop(List<Tok> t, Func<Tok, bool> f, int from = 0) {
      for (int i = from, d = 0; i < t.Count; i++) { if (t[i].K == K.LP) d++; else if (t[i].K == K.RP) d--; else if (d == 0 && f(t[i])) return i; }
      return -1;
    }
    public static string Join(IEnumerable<Tok> t) => string.Join(" ", t);
    static Tok W(string w) => new(K.Word, w);
    static Tok S(string s) => new(K.Str, s);
    static readonly Tok LP = new(K.LP, "("), RP = new(K.RP, ")"), Comma = new(K.Comma, ",");
    public static string TypeText(IEnumerable<Tok> t) => string.Concat(t.Select(k => k.V)).ToLowerInvariant();

    static readonly Dictionary<string, string> Renames = new(StringComparer.OrdinalIgnoreCase) {
      ["ISNULL"] = "ifnull", ["LEFT"] = "tleft", ["RIGHT"] = "tright", ["CONCAT"] = "tconcat", ["FORMAT"] = "tformat",
      ["STRING_AGG"] = "group_concat", ["SCOPE_IDENTITY"] = "last_insert_rowid", ["LEN"] = "tlen", ["CHARINDEX"] = "tcharindex" };

    // The whole translation of one statement.
    public static List<Tok> Rewrite(List<Tok> t, Func<string, List<string>> columnsOf) {
      t = Basic(t, true);
      t = Plus(t);
      t = UpdateFrom(t);
      return Pivot(t, columnsOf);
    }

    // dbo. prefixes, table hints, T-SQL functions, TOP -> LIMIT, OUTPUT INSERTED.x -> RETURNING, SET T.c -> SET c.
    static List<Tok> Basic(List<Tok> t, bool top = false) {
      var o = new List<Tok>(); var limits = new Stack<(int depth, Tok n)>(); int depth = 0;
      List<Tok> returning = null; bool update = top && t.Count > 0 && t[0].Is("UPDATE"), inSet = false;
      void Flush(int d) { while (limits.Count > 0 && limits.Peek().depth >= d) { o.Add(W("LIMIT")); o.Add(limits.Pop().n); } }
      for (int i = 0; i < t.Count; i++) {
        var k = t[i]; var nx = i + 1 < t.Count ? t[i + 1] : null;
        if (k.IsName && k.V.Equals("dbo", StringComparison.OrdinalIgnoreCase) && nx?.K == K.Dot) { i++; continue; }
        if (k.Is("WITH") && nx?.K == K.LP && o.Count > 0) { i = Close(t, i + 1); continue; }
        if (k.Is("TOP") && o.Count > 0 && o[^1].Is("SELECT", "DISTINCT")) {
          if (nx.K == K.LP) { limits.Push((depth, t[i + 2])); i = Close(t, i + 1); } else { limits.Push((depth, nx)); i++; }
          continue;
        }
        if (top && depth == 0 && k.Is("OUTPUT")) {
          returning = new List<Tok>(); i++;
          // INSERTED.x and DELETED.x both become plain RETURNING columns, and SQLite's RETURNING
          // gives the row after the change, so DELETED in an UPDATE yields new values here, unlike
          // SQL Server, which gives the old ones.
          for (; i < t.Count && !t[i].Is("VALUES", "SELECT", "DEFAULT", "FROM", "WHERE"); i++)
            if (t[i].Is("INSERTED", "DELETED") && i + 1 < t.Count && t[i + 1].K == K.Dot) i++; else returning.Add(t[i]);
          i--; continue;
        }
        if (update && depth == 0) {
          if (k.Is("SET")) inSet = true; else if (k.Is("WHERE", "FROM")) inSet = false;
          if (inSet && o.Count > 0 && (o[^1].Is("SET") || o[^1].K == K.Comma) && k.IsName && nx?.K == K.Dot && i + 3 < t.Count && t[i + 3].V == "=") { i++; continue; }
        }
        if (k.K == K.Word && nx?.K == K.LP) {
          string u = k.V.ToUpperInvariant(); int e = Close(t, i + 1); var inner = t.GetRange(i + 2, e - i - 2);
          if (u == "CAST") {
            int a = -1; for (int j = 0, d = 0; j < inner.Count; j++) { if (inner[j].K == K.LP) d++; else if (inner[j].K == K.RP) d--; else if (d == 0 && inner[j].Is("AS")) a = j; }
            o.Add(W("tcast")); o.Add(LP); o.AddRange(Basic(inner.GetRange(0, a))); o.Add(Comma); o.Add(S(TypeText(inner.Skip(a + 1)))); o.Add(RP); i = e; continue;
          }
          if (u == "CONVERT" || u == "DATEADD" || u == "DATEDIFF" || u == "DATEPART") {
            var args = SplitTop(inner);
            o.Add(W(u == "CONVERT" ? "tconvert" : "t" + u.ToLowerInvariant())); o.Add(LP); o.Add(S(TypeText(args[0])));
            foreach (var a in args.Skip(1)) { o.Add(Comma); o.AddRange(Basic(a)); }
            o.Add(RP); i = e; continue;
          }
          if (Renames.TryGetValue(k.V, out var r)) { o.Add(W(r)); continue; }
        }
        if (k.K == K.LP) depth++;
        if (k.K == K.RP) { Flush(depth); depth--; }
        o.Add(k);
      }
      Flush(0);
      if (returning != null) { o.Add(W("RETURNING")); o.AddRange(returning); }
      return o;
    }

    static readonly HashSet<string> Bound = new(StringComparer.OrdinalIgnoreCase) {
      "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "LIKE", "BETWEEN", "IN", "IS", "THEN", "ELSE", "WHEN", "END", "CASE", "AS", "ON",
      "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "FULL", "GROUP", "ORDER", "BY", "HAVING", "SET", "VALUES", "INTO", "UNION",
      "ALL", "DISTINCT", "LIMIT", "ESCAPE", "RETURNING", "DESC", "ASC", "EXISTS", "UPDATE", "INSERT", "DELETE", "COLLATE", "FOR", "PIVOT" };
    static bool IsBound(List<Tok> a) => a.Count == 1 && (a[0].K is K.Comma or K.Semi || a[0].K == K.Op && a[0].V is "=" or "<" or ">" or "<=" or ">=" or "<>" or "!=" || a[0].K == K.Word && Bound.Contains(a[0].V));

    // a + b -> tplus(a, b), which joins text and adds numbers (T-SQL's + on strings).
    static List<Tok> Plus(List<Tok> t) {
      var atoms = new List<List<Tok>>();
      for (int i = 0; i < t.Count; i++) {
        if (t[i].K == K.LP) {
          int e = Close(t, i); var g = new List<Tok> { t[i] }; g.AddRange(Plus(t.GetRange(i + 1, e - i - 1))); g.Add(t[e]);
          if (atoms.Count > 0 && atoms[^1].Count == 1 && atoms[^1][0].K == K.Word && !Bound.Contains(atoms[^1][0].V)) atoms[^1].AddRange(g); else atoms.Add(g);
          i = e;
        } else atoms.Add(new List<Tok> { t[i] });
      }
      var o = new List<Tok>(); int s = 0;
      for (int j = 0; j <= atoms.Count; j++) {
        if (j < atoms.Count && !IsBound(atoms[j])) continue;
        var terms = new List<List<Tok>> { new() };
        for (int p = s; p < j; p++) {
          bool bin = atoms[p].Count == 1 && atoms[p][0].K == K.Op && atoms[p][0].V == "+" && terms[^1].Count > 0 && terms[^1][^1].K != K.Op;
          if (bin) terms.Add(new()); else terms[^1].AddRange(atoms[p]);
        }
        var acc = terms[0];
        foreach (var term in terms.Skip(1)) { var n = new List<Tok> { W("tplus"), LP }; n.AddRange(acc); n.Add(Comma); n.AddRange(term); n.Add(RP); acc = n; }
        o.AddRange(acc); if (j < atoms.Count) o.AddRange(atoms[j]); s = j + 1;
      }
      return o;
    }

    // UPDATE T SET c = x FROM T [a] JOIN V ... WHERE w  ->  UPDATE T AS __t SET c = x FROM T [a] JOIN V ... WHERE (w) AND __t.rowid = a.rowid
    static List<Tok> UpdateFrom(List<Tok> t) {
      if (t.Count < 2 || !t[0].Is("UPDATE")) return t;
      int f = FindTop(t, k => k.Is("FROM")); if (f < 0) return t;
      int w = FindTop(t, k => k.Is("WHERE"), f); if (w < 0) w = t.Count;
      string target = t[1].V, table = target, refName = null;
      for (int i = f + 1; i < w; i++) {
        if (!t[i].IsName || !(t[i - 1].Is("FROM", "JOIN"))) continue;
        var alias = i + 1 < w && t[i + 1].Is("AS") ? t[i + 2] : i + 1 < w && t[i + 1].IsName && !Bound.Contains(t[i + 1].V) && !t[i + 1].Is("INNER", "LEFT", "WITH") ? t[i + 1] : null;
        if (t[i].V.Equals(target, StringComparison.OrdinalIgnoreCase) || alias != null && alias.V.Equals(target, StringComparison.OrdinalIgnoreCase)) { table = t[i].V; refName = (alias ?? t[i]).ToString(); break; }
      }
      if (refName == null) return t;
      var o = new List<Tok> { t[0], new(K.QId, table), W("AS"), W("__t") };
      o.AddRange(t.GetRange(2, w - 2));
      o.Add(W("WHERE"));
      if (w < t.Count) { o.Add(LP); o.AddRange(t.GetRange(w + 1, t.Count - w - 1)); o.Add(RP); o.Add(W("AND")); }
      o.AddRange(Tokenize("__t.rowid = " + refName + ".rowid"));
      return o;
    }

    // src [AS] a PIVOT (AGG(v) FOR c IN ([x], [y])) [AS] p  ->  (SELECT others, AGG(CASE WHEN c = 'x' THEN v END) AS "x", ... FROM src a GROUP BY others) AS p
    static List<Tok> Pivot(List<Tok> t, Func<string, List<string>> columnsOf) {
      int pv = t.FindIndex(k => k.Is("PIVOT")); if (pv < 0) return t;
      int srcEnd = pv; var alias = t[pv - 1]; int aliasStart = t[pv - 2].Is("AS") ? pv - 2 : pv - 1;
      int srcStart = t[aliasStart - 1].K == K.RP ? FindOpen(t, aliasStart - 1) : aliasStart - 1;
      var src = t.GetRange(srcStart, srcEnd - srcStart);
      int pe = Close(t, pv + 1); var spec = t.GetRange(pv + 2, pe - pv - 2);
      int forAt = spec.FindIndex(k => k.Is("FOR")); var agg = spec.GetRange(0, forAt);  // AGG ( v )
      var col = spec[forAt + 1]; int inAt = forAt + 2; var vals = SplitTop(spec.GetRange(inAt + 2, spec.Count - inAt - 3));
      string valCol = agg[2].V; int end = pe + 1; if (end < t.Count && t[end].Is("AS")) end++;
      var outAlias = t[end];
      var others = columnsOf("SELECT * FROM " + Join(t.GetRange(srcStart, aliasStart - srcStart)) + " LIMIT 0")
        .Where(c => !c.Equals(col.V, StringComparison.OrdinalIgnoreCase) && !c.Equals(valCol, StringComparison.OrdinalIgnoreCase)).ToList();
      var sb = new StringBuilder("( SELECT ");
      foreach (var c in others) sb.Append('"').Append(c).Append("\", ");
      sb.Append(string.Join(", ", vals.Select(v => $"{agg[0]}(CASE WHEN {col} = {S(v[0].V)} THEN \"{valCol}\" END) AS {new Tok(K.QId, v[0].V)}")));
      sb.Append(" FROM ").Append(Join(src));
      if (others.Count > 0) sb.Append(" GROUP BY ").Append(string.Join(", ", others.Select(c => "\"" + c + "\"")));
      sb.Append(" ) AS ").Append(outAlias);
      var o = t.GetRange(0, srcStart); o.AddRange(Tokenize(sb.ToString())); o.AddRange(t.Skip(end + 1));
      return o;
    }
    static int FindOpen(List<Tok> t, int close) { for (int i = close, d = 0; i >= 0; i--) { if (t[i].K == K.RP) d++; else if (t[i].K == K.LP && --d == 0) return i; } return 0; }

    // For each item of the outermost select list: true when it is an expression without a name (SQL Server names it "").
    public static bool[] Unnamed(List<Tok> t, int fieldCount) {
      int s = t.FindIndex(k => k.Is("RETURNING")); if (s < 0) s = FindTop(t, k => k.Is("SELECT"));
      if (t.Count > 0 && t[0].Is("WITH")) { int last = -1; for (int i = 0; (i = FindTop(t, k => k.Is("SELECT"), i)) >= 0; i++) last = i; s = last; }
      if (s < 0) return null;
      int e = FindTop(t, k => k.Is("FROM", "WHERE", "GROUP", "ORDER", "UNION", "LIMIT"), s + 1); if (e < 0) e = t.Count;
      int b = s + 1; while (b < e && t[b].Is("DISTINCT", "ALL")) b++;
      var items = SplitTop(t.GetRange(b, e - b));
      if (items.Count != fieldCount) return null;
      var r = new bool[items.Count];
      for (int i = 0; i < items.Count; i++) {
        var it = items[i]; if (it.Count == 0) return null;
        bool plain = it.Select((k, j) => j % 2 == 0 ? k.IsName || k.V == "*" : k.K == K.Dot).All(x => x) && it.Count % 2 == 1;
        var l = it[^1]; bool alias = it.Count >= 2 && (l.IsName || l.K == K.Str) && it[^2].K != K.Dot && it[^2].K != K.Op && !l.Is("END", "NULL");
        if (it.Any(k => k.V == "*") && plain) return null;
        r[i] = !plain && !alias;
      }
      return r;
    }

    // ---------------- values and the functions registered on the connection
    static readonly string[] DateFormats = {
      "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF",
      "yyyyMMdd", "yyyy.MM.dd", "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy HH:mm", "d/M/yyyy", "d/M/yyyy H:mm:ss", "HH:mm:ss", "HH:mm", "H:mm:ss", "H:mm", "HH:mm:ss.FFFFFFF", "h:mm:ss tt" };

    public static DateTime? ToDate(object v) {
      if (v == null || v is DBNull) return null;
      if (v is DateTime d) return d;
      var s = Convert.ToString(v, Inv).Trim();
      if (DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.NoCurrentDateDefault, out d)) return d;
      throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
    }
    public static string DateText(DateTime d) => d.ToString("yyyy-MM-dd", Inv);
    public static string DateTimeText(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss", Inv);
    /// <summary>
    /// Time text drops fractional seconds, unlike SQL Server's time, which keeps seven fractional
    /// digits by default.
    /// </summary>
    public static string TimeText(TimeSpan t) => new DateTime(1, 1, 1).Add(t).ToString("HH:mm:ss", Inv);
    static bool IsDateOnly(object v) => v is string s && Regex.IsMatch(s, @"^\d{4}-\d{2}-\d{2}$");

    public static string Text(object v) => v switch {
      null or DBNull => null, string s => s, double d => d.ToString("0.###############", Inv), byte[] b => Encoding.UTF8.GetString(b),
      _ => Convert.ToString(v, Inv) };

    public static object Number(object v, bool integer) {
      if (v == null || v is DBNull) return null;
      if (v is long l) return l;
      if (v is double d) return integer ? (object)(long)Math.Truncate(d) : d;
      var s = Text(v).Trim();
      if (s == "") return 0L;
      if (long.TryParse(s, NumberStyles.Integer, Inv, out l)) return l;
      if (!integer && double.TryParse(s, NumberStyles.Float, Inv, out d)) return d;
      throw new SqlError(integer ? 245 : 8114, integer ? $"Conversion failed when converting the varchar value '{s}' to data type int." : "Error converting data type varchar to numeric.");
    }

    // CAST/CONVERT (and the storage triggers): value v to the T-SQL type 'type', with CONVERT's style.
    public static object Conv(object v, string type, long style = -1) {
      if (v == null || v is DBNull) return null;
      string b = Regex.Match(type, @"^[a-z0-9]+").Value; var len = Regex.Match(type, @"\((\d+)");
      switch (b) {
        case "date": return DateText(ToDate(v).Value);
        // All three types come out as text to the whole second; SQL Server keeps fractions for
        // datetime and datetime2 and rounds smalldatetime to the minute.
        case "datetime": case "datetime2": case "smalldatetime": return DateTimeText(ToDate(v).Value);
        case "time": return TimeText(ToDate(v).Value.TimeOfDay);
        // The text 'true' converts to 1 here; SQL Server fails converting 'true' to int.
        case "int": case "bigint": case "smallint": case "tinyint": case "integer": return Number(v is string bs && bs.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) ? 1L : v, true);
        case "bit": return v is string s0 && (s0.Equals("true", StringComparison.OrdinalIgnoreCase) || s0.Equals("false", StringComparison.OrdinalIgnoreCase)) ? (s0.Length == 4 ? 1L : 0L) : Convert.ToDouble(Number(v, false)) != 0 ? 1L : 0L;
        case "decimal": case "numeric": case "money": case "float": case "real": return Number(v, false);
        // Text becomes UTF-8 bytes; SQL Server uses the source type's encoding, such as UTF-16 for
        // nvarchar.
        case "varbinary": case "binary": case "image": return v is byte[] ? v : Encoding.UTF8.GetBytes(Text(v));
        default: {
          string s = Text(v);
          if (style >= 0 && v is string && Regex.IsMatch(s, @"^\d{4}-\d{2}-\d{2}|^\d{2}:\d{2}")) {
            var d = ToDate(v).Value;
            // Only these five styles are applied, and any other leaves the text unchanged; SQL
            // Server knows many more styles and rejects invalid ones.
            s = style switch { 103 => d.ToString("dd/MM/yyyy", Inv), 102 => d.ToString("yyyy.MM.dd", Inv), 108 => d.ToString("HH:mm:ss", Inv), 23 => DateText(d), 120 => DateTimeText(d), _ => s };
          }
          int n = len.Success ? int.Parse(len.Groups[1].Value) : type.Contains("max") ? int.MaxValue : 30;
          return s.Length > n ? s[..n] : s;
        }
      }
    }

    static object DateAdd(string unit, object n, object d) {
      var dt = ToDate(d); if (dt == null || n == null || n is DBNull) return null;
      int k = Convert.ToInt32(Number(n, true));
      var r = unit switch {
        "day" or "dd" or "d" or "dayofyear" or "dy" => dt.Value.AddDays(k), "month" or "mm" or "m" => dt.Value.AddMonths(k), "year" or "yy" or "yyyy" => dt.Value.AddYears(k),
        "week" or "wk" or "ww" => dt.Value.AddDays(7 * k), "hour" or "hh" => dt.Value.AddHours(k), "minute" or "mi" or "n" => dt.Value.AddMinutes(k),
        "second" or "ss" or "s" => dt.Value.AddSeconds(k), _ => throw new SqlError(155, $"'{unit}' is not a recognized dateadd option.", 15) };
      return IsDateOnly(d) ? DateText(r) : DateTimeText(r);
    }

    static object Format(object v, object pattern) {
      if (v == null || v is DBNull || pattern == null || pattern is DBNull) return null;
      string p = Text(pattern);
      if (v is string s) return ToDate(s).Value.ToString(p, Inv);
      // Text input is parsed as a date, and formatting always uses the invariant culture; SQL
      // Server's FORMAT rejects a text first argument and uses the session language when no
      // culture is given.
      return v is long l ? l.ToString(p, Inv) : Convert.ToDouble(v, Inv).ToString(p, Inv);
    }

    static readonly Dictionary<string, Regex> LikeCache = new();
    static object Like(object pattern, object value) {
      if (pattern == null || pattern is DBNull || value == null || value is DBNull) return null;
      string p = Text(pattern); Regex re;
      lock (LikeCache)
        if (!LikeCache.TryGetValue(p, out re)) {
          var sb = new StringBuilder("^");
          for (int i = 0; i < p.Length; i++) {
            char c = p[i];
            if (c == '%') sb.Append(".*"); else if (c == '_') sb.Append('.');
            else if (c == '[' && p.IndexOf(']', i + 1) > i) { int e = p.IndexOf(']', i + 1); var set = p.Substring(i + 1, e - i - 1); sb.Append('[').Append(set.StartsWith("^") ? "^" + Regex.Escape(set[1..]).Replace("\\-", "-") : Regex.Escape(set).Replace("\\-", "-")).Append(']'); i = e; }
            else sb.Append(Regex.Escape(c.ToString()));
          }
          LikeCache[p] = re = new Regex(sb.Append('$').ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
        }
      return re.IsMatch(Text(value)) ? 1L : 0L;
    }

    static object Add(object a, object b) {
      if (a == null || a is DBNull || b == null || b is DBNull) return null;
      // Any text operand makes + join strings, so '1' + 1 gives '11' and 'a' + 1 gives 'a1'; SQL
      // Server converts the text to int there, giving 2 for the first and an error for the second.
      if (a is string || b is string) return Text(a) + Text(b);
      if (a is long x && b is long y) return x + y;
      if (a is byte[] || b is byte[]) return null;
      return Convert.ToDouble(a, Inv) + Convert.ToDouble(b, Inv);
    }

    // Dates, datetimes and times compare as points in time; other text compares without case and trailing spaces.
    static string Moment(string s) => s.Length switch {
      10 when s[4] == '-' && s[7] == '-' => s + " 00:00:00", 16 when s[4] == '-' && s[13] == ':' => s + ":00", 5 when s[2] == ':' => s + ":00", _ => s };
    static readonly Regex MomentRe = new(@"^(\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}|\d{2}:\d{2}:\d{2})(\.\d+)?$");
    public static int Collate(string a, string b) {
      a = a.TrimEnd(' '); b = b.TrimEnd(' ');
      string ma = Moment(a), mb = Moment(b);
      if (MomentRe.IsMatch(ma) && MomentRe.IsMatch(mb) && ma.Length >= 8 && mb.Length >= 8 && (ma[2] == ':') == (mb[2] == ':')) return string.CompareOrdinal(ma, mb);
      return Inv.CompareInfo.Compare(a, b, CompareOptions.IgnoreCase);
    }

    public static void Register(SqliteConnection c, Func<string> backupDir, string dbName) {
      c.CreateCollation("TSQL", Collate);
      // GETDATE here is local time to the whole second; SQL Server's value also carries
      // milliseconds.
      c.CreateFunction("getdate", () => DateTimeText(DateTime.Now), false);
      c.CreateFunction("tcast", (object v, string t) => Conv(v, t));
      c.CreateFunction("tconvert", (string t, object v) => Conv(v, t));
      c.CreateFunction("tconvert", (string t, object v, long style) => Conv(v, t, style));
      c.CreateFunction("tfix", (string t, object v) => Conv(v, t));
      c.CreateFunction("tdateadd", (string u, object n, object d) => DateAdd(u, n, d));
      // For every unit but day, the result is whole seconds, so DATEDIFF(month, ...) returns
      // seconds here; SQL Server counts the boundaries of the given unit crossed.
      c.CreateFunction("tdatediff", (string u, object a, object b) => a is null or DBNull || b is null or DBNull ? null : (object)(long)(u is "day" or "dd" or "d" ? (ToDate(b).Value.Date - ToDate(a).Value.Date).TotalDays : (ToDate(b).Value - ToDate(a).Value).TotalSeconds));
      // A negative length gives an empty string here, where SQL Server's LEFT and RIGHT raise an
      // invalid length error.
      c.CreateFunction("tleft", (object s, long n) => Text(s) is string x ? x[..(int)Math.Min(Math.Max(n, 0), x.Length)] : null);
      c.CreateFunction("tright", (object s, long n) => Text(s) is string x ? x[(int)(x.Length - Math.Min(Math.Max(n, 0), x.Length))..] : null);
      c.CreateFunction("tlen", (object s) => Text(s) is string x ? (object)(long)x.TrimEnd(' ').Length : null);
      c.CreateFunction("tcharindex", (object f, object s) => Text(s) is string x && Text(f) is string y ? (object)(long)(x.IndexOf(y, StringComparison.OrdinalIgnoreCase) + 1) : null);
      c.CreateFunction("year", (object d) => ToDate(d) is DateTime x ? (object)(long)x.Year : null);
      c.CreateFunction("month", (object d) => ToDate(d) is DateTime x ? (object)(long)x.Month : null);
      c.CreateFunction("day", (object d) => ToDate(d) is DateTime x ? (object)(long)x.Day : null);
      c.CreateFunction("tformat", (object v, object p) => Format(v, p));
      c.CreateFunction("tconcat", (object[] a) => string.Concat(a.Select(x => x is DBNull ? "" : Conv(x, "nvarchar(max)"))));
      c.CreateFunction("tplus", (object a, object b) => Add(a, b));
      // No length check is made here; SQL Server's QUOTENAME returns NULL for input over 128
      // characters.
      c.CreateFunction("quotename", (object s) => Text(s) is string x ? "[" + x.Replace("]", "]]") + "]" : null);
      c.CreateFunction("like", (object p, object v) => Like(p, v));
      c.CreateFunction("lower", (object s) => Text(s)?.ToLowerInvariant());
      c.CreateFunction("upper", (object s) => Text(s)?.ToUpperInvariant());
      c.CreateFunction("serverproperty", (string p) => p.Equals("InstanceDefaultBackupPath", StringComparison.OrdinalIgnoreCase) ? backupDir() : p.Equals("ProductVersion", StringComparison.OrdinalIgnoreCase) ? "15.0.2000.5" : null);
      // Only the one configured name gets an id, always 5; SQL Server returns each existing
      // database's own id, such as 1 for master.
      c.CreateFunction("db_id", (string n) => n.Equals(dbName, StringComparison.OrdinalIgnoreCase) ? (object)5L : null);
    }
  }
}
