// Stand-in for Microsoft SQL Server (not the vendor's code): TDS front end over SQLite.
// Speaks the part of TDS 7.4 that System.Data.SqlClient uses (PRELOGIN without encryption, LOGIN7 with one SQL login,
// SQLBatch, RPC sp_executesql / by name, transaction requests); the statements run in Engine's Session.
// Start: dotnet SqlServer.dll --port 1433 --db G5.db --schema g5.sql --user sa --password PW --database G5 [--backup DIR]
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using System.Threading;

namespace SqlServerStandIn {
  static class Program {
    internal static string User = "sa", Password = "", Database = "G5", DbPath = "G5.db", BackupDir;

    static void Main(string[] args) {
      int port = 1433; string schema = null;
      for (int i = 0; i + 1 < args.Length; i += 2)
        switch (args[i]) {
          case "--port": port = int.Parse(args[i + 1]); break;
          case "--db": DbPath = Path.GetFullPath(args[i + 1]); break;
          case "--schema": schema = args[i + 1]; break;
          case "--user": User = args[i + 1]; break;
          case "--password": Password = args[i + 1]; break;
          case "--database": Database = args[i + 1]; break;
          case "--backup": BackupDir = args[i + 1]; break;
          default: throw new ArgumentException("unknown option " + args[i]);
        }
      BackupDir ??= Path.GetDirectoryName(Path.GetFullPath(DbPath));
      Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
      if (schema != null) Engine.EnsureDatabase(DbPath, schema);
      // Binds only to the loopback address, so only local clients can connect; SQL Server listens
      // on whatever addresses its TCP/IP settings name.
      var listener = new TcpListener(IPAddress.Loopback, port);
      listener.Start();
      Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" + port + ", database " + Database + " = " + DbPath);
      while (true) {
        var client = listener.AcceptTcpClient();
        new Thread(() => new Connection(client).Run()) { IsBackground = true }.Start();
      }
    }
  }

  // Reads request payloads from a byte array (little-endian).
  sealed class Reader {
    readonly byte[] d; public int P;
    public Reader(byte[] data, int pos) { d = data; P = pos; }
    public bool More => P < d.Length;
    public byte U8() => d[P++];
    public byte Peek => d[P];
    public ushort U16() { P += 2; return BitConverter.ToUInt16(d, P - 2); }
    public int I32() { P += 4; return BitConverter.ToInt32(d, P - 4); }
    public ulong U64() { P += 8; return BitConverter.ToUInt64(d, P - 8); }
    public byte[] Bytes(int n) { var b = new byte[n]; Array.Copy(d, P, b, 0, n); P += n; return b; }
    public string Chars(int n) { P += 2 * n; return Encoding.Unicode.GetString(d, P - 2 * n, 2 * n); }
    public string BVarChar() => Chars(U8());
    public void SkipAllHeaders() { P += BitConverter.ToInt32(d, P); }
    public long UInt(int n) { long v = 0; for (int i = n - 1; i >= 0; i--) v = (v << 8) | d[P + i]; P += n; return v; }
  }

  sealed class Connection {
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
    static readonly DateTime Base1900 = new DateTime(1900, 1, 1);
    const int PacketSize = 4096;
    readonly TcpClient client; readonly NetworkStream net;
    Session session; bool inTran; long tranId;
    MemoryStream buf = new MemoryStream(); BinaryWriter w;

    public Connection(TcpClient c) { client = c; net = c.GetStream(); w = new BinaryWriter(buf, Encoding.Unicode); }

    public void Run() {
      try {
        while (true) {
          var msg = ReadMessage(out byte type, out byte status);
          if (msg == null) break;
          // A RESETCONNECTION status only rolls back an open transaction here, while SQL Server
          // also resets the rest of the session state before running the request.
          if ((status & 0x08) != 0 && inTran) { inTran = false; try { session.Rollback(); } catch (Exception) { } }
          var r = new Reader(msg, 0);
          switch (type) {
            case 0x12: PreLogin(); break;
            case 0x10: if (!Login(msg)) return; break;
            case 0x01: r.SkipAllHeaders(); var sql = r.Chars((msg.Length - r.P) / 2); Answer(() => session.Execute(sql, new List<SqlParam>()), sql); break;
            case 0x03: Rpc(r); break;
            case 0x0E: Tm(r); break;
            case 0x06: Done(0xFD, 0x20, 0); Send(); break;
            default: throw new InvalidDataException("TDS packet type " + type);
          }
        }
      } catch (Exception e) when (e is IOException || e is SocketException || e is ObjectDisposedException) {
      } catch (Exception e) { Console.Error.WriteLine("connection ended: " + e); }
      finally {
        if (inTran) try { session.Rollback(); } catch (Exception) { }
        session?.Dispose(); client.Close();
      }
    }

    // ---- packets
    byte[] ReadMessage(out byte type, out byte status) {
      var msg = new MemoryStream(); var h = new byte[8]; type = 0; status = 0; bool first = true;
      while (true) {
        if (!ReadFull(h, 8)) return null;
        if (first) { type = h[0]; status = h[1]; first = false; }
        var body = new byte[(h[2] << 8 | h[3]) - 8];
        if (!ReadFull(body, body.Length)) return null;
        msg.Write(body, 0, body.Length);
        if ((h[1] & 0x01) != 0) return msg.ToArray();
      }
    }

    bool ReadFull(byte[] b, int n) {
      for (int o = 0; o < n;) { int k = net.Read(b, o, n - o); if (k <= 0) return false; o += k; }
      return true;
    }

    void Send() {
      var data = buf.ToArray(); buf.SetLength(0);
      byte id = 1; int off = 0;
      do {
        int n = Math.Min(PacketSize - 8, data.Length - off); bool last = off + n == data.Length;
        var p = new byte[n + 8];
        p[0] = 0x04; p[1] = (byte)(last ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[6] = id++;
        Array.Copy(data, off, p, 8, n); net.Write(p, 0, p.Length); off += n;
      } while (off < data.Length);
    }

    // ---- login
    void PreLogin() {
      w.Write(new byte[] { 0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, 0xFF,
        0x0F, 0x00, 0x07, 0xD0, 0, 0, /*encryption not supported*/ 2, 0, 0 });
      Send();
    }

    bool Login(byte[] d) {
      string F(int at, bool pw = false) {
        var b = new byte[2 * BitConverter.ToUInt16(d, at + 2)]; Array.Copy(d, BitConverter.ToUInt16(d, at), b, 0, b.Length);
        if (pw) for (int i = 0; i < b.Length; i++) { int v = b[i] ^ 0xA5; b[i] = (byte)((v << 4 | v >> 4) & 0xFF); }
        return Encoding.Unicode.GetString(b);
      }
      // Only the user, password and database fields of LOGIN7 are read here; the requested packet
      // size, language and integrated-security data are ignored, while SQL Server honors them and
      // also accepts Windows logins.
      string user = F(40), pass = F(44, true), db = F(68);
      if (!string.Equals(user, Program.User, StringComparison.OrdinalIgnoreCase) || pass != Program.Password) {
        Error(18456, "Login failed for user '" + user + "'.", 14); Done(0xFD, 0x02, 0); Send(); return false;
      }
      if (db != "" && !string.Equals(db, Program.Database, StringComparison.OrdinalIgnoreCase)) {
        Error(4060, "Cannot open database \"" + db + "\" requested by the login. The login failed.", 11);
        Error(18456, "Login failed for user '" + user + "'.", 14); Done(0xFD, 0x02, 0); Send(); return false;
      }
      try { session = Engine.Open(Program.DbPath, Program.BackupDir); }
      catch (Exception e) { Error(4060, "Cannot open database: " + e.Message, 11); Done(0xFD, 0x02, 0); Send(); return false; }
      EnvChange(1, () => { BVarChar(Program.Database); BVarChar("master"); });
      EnvChange(7, () => { w.Write((byte)5); w.Write(Collation); w.Write((byte)0); });
      EnvChange(2, () => { BVarChar("us_english"); w.Write((byte)0); });
      var prog = "Microsoft SQL Server";
      w.Write((byte)0xAD); w.Write((ushort)(10 + 2 * prog.Length)); w.Write((byte)1);
      w.Write(new byte[] { 0x74, 0, 0, 4 }); BVarChar(prog); w.Write(new byte[] { 0x0F, 0x00, 0x07, 0xD0 });
      // The old and new packet sizes are both fixed at 4096, whatever the client asked for; SQL
      // Server grants the size requested at login, within its limits.
      EnvChange(4, () => { BVarChar(PacketSize.ToString()); BVarChar(PacketSize.ToString()); });
      Done(0xFD, 0, 0); Send(); return true;
    }

    // ---- requests
    void Rpc(Reader r) {
      r.SkipAllHeaders();
      int nameLen = r.U16();
      // Only procedure id 10 is served, and any other id fails with error 2812; SQL Server also
      // serves the other well-known ids, such as sp_prepare and sp_execute.
      string proc = nameLen != 0xFFFF ? r.Chars(nameLen) : r.U16() == 10 ? "sp_executesql" : null;
      r.U16(); // option flags
      var ps = new List<SqlParam>();
      while (r.More && r.Peek < 0x80) ps.Add(ReadParam(r)); // a byte >= 0x80 separates batched RPCs (not used by the program)
      for (int i = 0; i < ps.Count; i++) if (string.IsNullOrEmpty(ps[i].Name)) ps[i].Name = "@p" + i;
      string sql;
      if (proc == null) { Error(2812, "Only sp_executesql is served by procedure id.", 16); Done(0xFD, 0x02, 0); Send(); return; }
      // The second sp_executesql argument, the parameter declaration list, is dropped here, so
      // parameter types come only from the RPC metadata; SQL Server types the parameters by that
      // declaration.
      if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) { sql = (string)ps[0].Value; ps.RemoveRange(0, Math.Min(2, ps.Count)); }
      else sql = "EXEC " + proc + " " + string.Join(", ", ps.ConvertAll(p => p.Name));
      Answer(() => session.Execute(sql, ps), sql);
    }

    SqlParam ReadParam(Reader r) {
      var p = new SqlParam { Name = r.BVarChar() };
      r.U8(); // status flags
      byte t = r.U8(); object v = DBNull.Value; SqlType st;
      switch (t) {
        // A GUID parameter reaches the engine as an NVarChar string and MONEY as Decimal, whereas
        // SQL Server keeps them as uniqueidentifier and money.
        case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: { // INTN BITN FLTN MONEYN DATETIMN GUID
          r.U8(); int n = r.U8();
          st = t == 0x26 ? (n == 8 ? SqlType.BigInt : SqlType.Int) : t == 0x68 ? SqlType.Bit : t == 0x6D ? SqlType.Float
             : t == 0x6E ? SqlType.Decimal : t == 0x6F ? SqlType.DateTime : SqlType.NVarChar;
          if (n > 0) v = Fixed(r, t, n);
          break;
        }
        case 0x6A: case 0x6C: { // DECIMALN NUMERICN
          r.U8(); r.U8(); int scale = r.U8(), n = r.U8(); st = SqlType.Decimal;
          if (n > 0) { bool pos = r.U8() == 1; var m = new BigInteger(r.Bytes(n - 1), true); var dv = (decimal)m / Pow10(scale); v = pos ? dv : -dv; }
          break;
        }
        case 0x28: { int n = r.U8(); st = SqlType.Date; if (n > 0) v = new DateTime(r.UInt(3) * TimeSpan.TicksPerDay); break; }
        case 0x29: case 0x2A: case 0x2B: { // TIMEN DATETIME2N DATETIMEOFFSETN
          int scale = r.U8(), n = r.U8(); st = t == 0x29 ? SqlType.Time : SqlType.DateTime;
          if (n == 0) break;
          int tl = scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
          var time = TimeSpan.FromTicks(r.UInt(tl) * (long)Math.Pow(10, 7 - scale));
          if (t == 0x29) { v = time; break; }
          var dt = new DateTime(r.UInt(3) * TimeSpan.TicksPerDay) + time;
          if (t == 0x2B) dt = dt.AddMinutes((short)r.U16());
          v = dt; break;
        }
        case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD: case 0x23: case 0x63: case 0x22: {
          bool longLen = t == 0x23 || t == 0x63 || t == 0x22; bool text = t != 0xA5 && t != 0xAD && t != 0x22;
          int max = longLen ? r.I32() : r.U16();
          if (text) r.Bytes(5);
          st = text ? SqlType.NVarChar : SqlType.VarBinary;
          byte[] data = null;
          if (max == 0xFFFF && !longLen) {
            ulong total = r.U64();
            if (total != ulong.MaxValue) { var ms = new MemoryStream(); for (int c; (c = r.I32()) != 0;) ms.Write(r.Bytes(c)); data = ms.ToArray(); }
          } else { int n = longLen ? r.I32() : r.U16(); if (n != (longLen ? -1 : 0xFFFF)) data = r.Bytes(n); }
          if (data != null) v = !text ? data : (t == 0xE7 || t == 0xEF || t == 0x63) ? Encoding.Unicode.GetString(data) : Encoding.GetEncoding(1252).GetString(data);
          break;
        }
        case 0x30: case 0x32: case 0x34: case 0x38: case 0x7F: case 0x3B: case 0x3E: case 0x3D: case 0x3A: case 0x3C: case 0x7A: case 0x1F: {
          int n = t switch { 0x30 or 0x32 => 1, 0x34 => 2, 0x38 or 0x3B or 0x3A or 0x7A => 4, 0x1F => 0, _ => 8 };
          byte nt = t switch { 0x30 or 0x34 or 0x38 or 0x7F => 0x26, 0x32 => 0x68, 0x3B or 0x3E => 0x6D, 0x3D or 0x3A => 0x6F, _ => 0x6E };
          st = nt == 0x26 ? (n == 8 ? SqlType.BigInt : SqlType.Int) : nt == 0x68 ? SqlType.Bit : nt == 0x6D ? SqlType.Float : nt == 0x6F ? SqlType.DateTime : SqlType.Decimal;
          if (n > 0) v = Fixed(r, nt, n);
          break;
        }
        default: throw new InvalidDataException("parameter type 0x" + t.ToString("X2"));
      }
      p.Type = st; p.Value = v; return p;
    }

    static object Fixed(Reader r, byte t, int n) {
      switch (t) {
        case 0x26: if (n == 8) return (long)r.U64(); return n == 4 ? r.I32() : n == 2 ? (short)r.U16() : r.U8();
        case 0x68: return r.U8() != 0;
        case 0x6D: return n == 4 ? (double)BitConverter.Int32BitsToSingle(r.I32()) : BitConverter.Int64BitsToDouble((long)r.U64());
        case 0x6E: if (n == 4) return r.I32() / 10000m; { long hi = r.I32(); long lo = (uint)r.I32(); return (hi << 32 | lo) / 10000m; }
        case 0x6F:
          if (n == 4) { int days = r.U16(), mins = r.U16(); return Base1900.AddDays(days).AddMinutes(mins); }
          { int days = r.I32(); long ticks = (uint)r.I32(); return Base1900.AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0)); }
        default: return new Guid(r.Bytes(16)).ToString();
      }
    }

    void Tm(Reader r) {
      r.SkipAllHeaders();
      int kind = r.U16();
      try {
        // The isolation level and transaction name in a BEGIN request are ignored here, and other
        // request kinds, such as savepoints, get only a DONE with no effect; SQL Server applies
        // all of these.
        if (kind == 5) { session.BeginTransaction(); inTran = true; tranId++; EnvChange(8, () => { w.Write((byte)8); w.Write(tranId); w.Write((byte)0); }); }
        else if (kind == 7 || kind == 8) {
          inTran = false;
          if (kind == 7) session.Commit(); else session.Rollback();
          EnvChange((byte)(kind == 7 ? 9 : 10), () => { w.Write((byte)0); w.Write((byte)8); w.Write(tranId); });
        }
        Done(0xFD, 0, 0);
      } catch (Exception e) { buf.SetLength(0); ErrorFrom(e, "transaction request " + kind); }
      Send();
    }

    void Answer(Func<List<SqlResult>> run, string sql) {
      try {
        var results = run();
        for (int i = 0; i < results.Count; i++) Result(results[i], i == results.Count - 1);
        if (results.Count == 0) Done(0xFD, 0, 0);
      } catch (Exception e) { buf.SetLength(0); ErrorFrom(e, sql); }
      Send();
    }

    void ErrorFrom(Exception e, string what) {
      var se = e as SqlError;
      Console.Error.WriteLine("error " + (se?.Number ?? 50000) + ": " + e.Message + (se == null ? "\n" + e : "") + "\n  in: " + what);
      Error(se?.Number ?? 50000, e.Message, se?.Class ?? 16); Done(0xFD, 0x02, 0);
    }

    // ---- results
    void Result(SqlResult res, bool last) {
      foreach (var m in res.Messages) Message(0xAB, 0, m, 0);
      ushort more = (ushort)(last ? 0 : 1);
      if (res.Columns == null || res.Columns.Count == 0) { Done(0xFD, (ushort)(more | (res.RecordsAffected >= 0 ? 0x10 : 0)), Math.Max(0, res.RecordsAffected)); return; }
      var cols = res.Columns; int nc = cols.Count;
      var plp = new bool[nc]; var prec = new byte[nc]; var scale = new byte[nc];
      for (int c = 0; c < nc; c++) {
        prec[c] = cols[c].Precision; scale[c] = cols[c].Scale;
        foreach (var row in res.Rows) {
          var v = row[c];
          // Whether a column is sent as a max (PLP) type depends on the values in this result, and
          // every other nvarchar or varbinary column is described as 8000 bytes long; SQL Server
          // describes columns by their declared type and length.
          if (v is string s && s.Length > 4000 || v is byte[] b && b.Length > 8000) plp[c] = true;
          if (cols[c].Type == SqlType.Decimal && v != null && v != DBNull.Value) { // widen so every value fits
            var dv = Convert.ToDecimal(v, CultureInfo.InvariantCulture);
            scale[c] = Math.Max(scale[c], (byte)((decimal.GetBits(dv)[3] >> 16) & 0xFF));
            int intDigits = Math.Truncate(Math.Abs(dv)).ToString(CultureInfo.InvariantCulture).Length;
            prec[c] = (byte)Math.Min(38, Math.Max(prec[c], intDigits + scale[c]));
          }
        }
      }
      w.Write((byte)0x81); w.Write((ushort)nc);
      for (int c = 0; c < nc; c++) {
        w.Write(0); w.Write((ushort)0x0009);
        switch (cols[c].Type) {
          case SqlType.Int: w.Write(new byte[] { 0x26, 4 }); break;
          case SqlType.BigInt: w.Write(new byte[] { 0x26, 8 }); break;
          case SqlType.NVarChar: w.Write((byte)0xE7); w.Write((ushort)(plp[c] ? 0xFFFF : 8000)); w.Write(Collation); break;
          case SqlType.VarBinary: w.Write((byte)0xA5); w.Write((ushort)(plp[c] ? 0xFFFF : 8000)); break;
          case SqlType.Date: w.Write((byte)0x28); break;
          case SqlType.DateTime: w.Write(new byte[] { 0x6F, 8 }); break;
          case SqlType.Time: w.Write(new byte[] { 0x29, 7 }); break;
          case SqlType.Bit: w.Write(new byte[] { 0x68, 1 }); break;
          case SqlType.Decimal: w.Write(new byte[] { 0x6A, 17, prec[c], scale[c] }); break;
          case SqlType.Float: w.Write(new byte[] { 0x6D, 8 }); break;
        }
        var name = cols[c].Name ?? ""; BVarChar(name.Length > 128 ? name.Substring(0, 128) : name);
      }
      foreach (var row in res.Rows) {
        w.Write((byte)0xD1);
        for (int c = 0; c < nc; c++) Value(cols[c].Type, row[c], plp[c], scale[c]);
      }
      Done(0xFD, (ushort)(more | 0x10), res.Rows.Count, 0xC1);
    }

    void Value(SqlType t, object v, bool plp, byte scale) {
      var inv = CultureInfo.InvariantCulture;
      bool isNull = v == null || v == DBNull.Value;
      if (t == SqlType.NVarChar || t == SqlType.VarBinary) {
        byte[] b = isNull ? null : t == SqlType.VarBinary ? (v as byte[] ?? Encoding.UTF8.GetBytes(Convert.ToString(v, inv)))
          : Encoding.Unicode.GetBytes(v is DateTime dt ? dt.ToString("yyyy-MM-dd HH:mm:ss.fff", inv) : Convert.ToString(v, inv));
        if (!plp) { w.Write((ushort)(b == null ? 0xFFFF : b.Length)); if (b != null) w.Write(b); return; }
        if (b == null) { w.Write(ulong.MaxValue); return; }
        w.Write((ulong)b.Length); if (b.Length > 0) { w.Write(b.Length); w.Write(b); } w.Write(0); return;
      }
      if (isNull) { w.Write((byte)0); return; }
      switch (t) {
        case SqlType.Int: w.Write((byte)4); w.Write(Convert.ToInt32(v, inv)); break;
        case SqlType.BigInt: w.Write((byte)8); w.Write(Convert.ToInt64(v, inv)); break;
        case SqlType.Bit: w.Write((byte)1); w.Write((byte)(Convert.ToBoolean(v, inv) ? 1 : 0)); break;
        case SqlType.Float: w.Write((byte)8); w.Write(Convert.ToDouble(v, inv)); break;
        case SqlType.DateTime: {
          var d = Convert.ToDateTime(v, inv); long days = (d.Date - Base1900).Days, ticks = (long)Math.Round(d.TimeOfDay.Ticks / 1e7 * 300);
          if (ticks >= 300L * 86400) { days++; ticks = 0; }
          w.Write((byte)8); w.Write((int)days); w.Write((uint)ticks); break;
        }
        case SqlType.Date: { long days = Convert.ToDateTime(v, inv).Date.Ticks / TimeSpan.TicksPerDay; w.Write((byte)3); w.Write((ushort)days); w.Write((byte)(days >> 16)); break; }
        case SqlType.Time: {
          long ticks = (v is TimeSpan ts ? ts : v is DateTime dt ? dt.TimeOfDay : TimeSpan.Parse(Convert.ToString(v, inv), inv)).Ticks;
          w.Write((byte)5); w.Write((uint)ticks); w.Write((byte)(ticks >> 32)); break;
        }
        case SqlType.Decimal: {
          var d = Math.Round(Convert.ToDecimal(v, inv), Math.Min((int)scale, 28), MidpointRounding.AwayFromZero);
          var bits = decimal.GetBits(d); int s = (bits[3] >> 16) & 0xFF;
          var m = new BigInteger((uint)bits[0]) | new BigInteger((uint)bits[1]) << 32 | new BigInteger((uint)bits[2]) << 64;
          var mag = (m * BigInteger.Pow(10, scale - s)).ToByteArray(true);
          w.Write((byte)17); w.Write((byte)(d < 0 ? 0 : 1)); var b16 = new byte[16]; Array.Copy(mag, b16, Math.Min(16, mag.Length)); w.Write(b16); break;
        }
      }
    }

    // ---- tokens
    static decimal Pow10(int n) { decimal r = 1; while (n-- > 0) r *= 10; return r; }
    void BVarChar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    // curCmd 0xC1 (SELECT) counts are not added to the client's RecordsAffected; 0xC3 (INSERT/UPDATE/DELETE) counts are
    void Done(byte token, ushort status, long count, ushort curCmd = 0xC3) { w.Write(token); w.Write(status); w.Write(curCmd); w.Write(count); }
    void Error(int number, string msg, byte cls) => Message(0xAA, number, msg, cls);
    void Message(byte token, int number, string msg, byte cls) {
      var server = Environment.MachineName;
      w.Write(token); w.Write((ushort)(4 + 1 + 1 + 2 + 2 * msg.Length + 1 + 2 * server.Length + 1 + 4));
      w.Write(number); w.Write((byte)1); w.Write(cls); w.Write((ushort)msg.Length); w.Write(Encoding.Unicode.GetBytes(msg));
      // The line number is always 1 and the procedure name is empty here; SQL Server reports the
      // procedure and line where the error was raised.
      BVarChar(server); w.Write((byte)0); w.Write(1);
    }
    void EnvChange(byte type, Action body) {
      var outer = buf; var inner = new MemoryStream(); buf = inner; w = new BinaryWriter(inner, Encoding.Unicode);
      w.Write(type); body(); buf = outer; w = new BinaryWriter(outer, Encoding.Unicode);
      w.Write((byte)0xE3); w.Write((ushort)inner.Length); w.Write(inner.ToArray());
    }
  }
}
