// Stand-in for SQL Server used for running and testing the program: the contract between
// the TDS network half (Tds/*.cs, Program.cs) and the T-SQL engine half (Engine/*.cs).
using System;
using System.Collections.Generic;

namespace SqlServerStandIn
{
    public enum ColType { Int, BigInt, SmallInt, TinyInt, Bit, Float, Real, Decimal, Money, NVarChar, VarChar, NText, DateTime, Date, UniqueIdentifier, VarBinary, Image }

    public sealed class Column { public string Name; public ColType Type; public int Precision = 18; public int Scale = 0; }

    // values: null (DBNull) / int / long / short / byte / bool / double / float / decimal / string / DateTime / Guid / byte[]
    public sealed class ResultSet { public List<Column> Columns = new(); public List<object[]> Rows = new(); }

    public sealed class Param
    {
        public string Name;          // with @
        public ColType Type;
        public object Value;
        public bool IsOutput;
        public int Precision;
        public int Scale;
        public int Size;
        public ResultSet TableValue; // for TVPs: Columns + Rows
        public string TypeName;      // TVP type name
    }

    public sealed class BatchResult
    {
        public List<object> Items = new();  // in order: ResultSet, or int (rows affected by an INSERT/UPDATE/DELETE -> DONE with count)
        public int? ReturnStatus;            // procedure RETURN value (RPC)
        public List<Param> Outputs = new();  // output params with their new values (RPC), in the order the caller sent them
        public string Error;                 // non-null: execution stopped with this message (ERROR token, number 50000, class 16)
    }

    public interface ISession : IDisposable
    {
        BatchResult ExecuteBatch(string sql);                                   // SQL batch (may contain BEGIN TRAN / COMMIT / ROLLBACK text, many statements)
        BatchResult ExecuteProcedure(string name, List<Param> args);            // RPC by name (args in order sent; names may be empty -> positional)
        BatchResult ExecuteSql(string sql, string paramDecl, List<Param> args); // sp_executesql
        long BeginTransaction(); void Commit(); void Rollback();               // TM requests; BeginTransaction returns a descriptor
        bool InTransaction { get; }
    }
}
