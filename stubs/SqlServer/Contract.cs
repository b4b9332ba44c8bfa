// Stand-in for Microsoft SQL Server (not the vendor's code): TDS front end over SQLite.
// Contract between the TDS front end (Server.cs) and the SQL engine (Engine.cs, Translator.cs).
using System;
using System.Collections.Generic;

namespace SqlServerStandIn {
  public enum SqlType { Int, BigInt, NVarChar, Date, DateTime, Time, Bit, Decimal, Float, VarBinary }
  public sealed class ColumnInfo { public string Name; public SqlType Type; public byte Precision = 18, Scale = 0; }
  public sealed class SqlParam { public string Name; /* with '@' */ public object Value; /* DBNull.Value for NULL; string, int, long, bool, double, decimal, DateTime, TimeSpan, byte[] */ public SqlType Type; }
  public sealed class SqlResult { public List<ColumnInfo> Columns; /* null = no rowset (DONE with count only) */ public List<object[]> Rows = new(); public long RecordsAffected = -1; /* -1 none */ public List<string> Messages = new(); /* PRINT text -> INFO token */ }
  public sealed class SqlError : Exception {
    public int Number; public byte Class;
    public SqlError(int number, string message, byte cls = 16) : base(message) { Number = number; Class = cls; }
  }
}
