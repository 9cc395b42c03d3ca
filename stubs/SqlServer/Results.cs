// SQL Server stand-in: MariaDB result sets as TDS COLMETADATA and ROW tokens, with each MariaDB
// column type mapped to the SQL Server type a client expects (tinyint(1) -> bit, int -> int, ...).
using System.Data.Common;
using MySqlConnector;

namespace SqlServerStandIn;

static class Results
{
    /// <summary>Writes the current result set of the reader; returns its row count.</summary>
    public static long Write(TokenWriter w, MySqlDataReader rd)
    {
        var schema = rd.GetColumnSchema();
        var types = schema.Select(Map).ToList();
        w.ColMetadata(schema.Select((c, i) => (c.ColumnName ?? "", types[i])).ToList());
        long n = 0;
        var values = new object[types.Count];
        while (rd.Read())
        {
            for (int i = 0; i < values.Length; i++) values[i] = rd.IsDBNull(i) ? null : rd.GetValue(i);
            var row = new TokenWriter();   // a row goes out whole or not at all
            row.Row(types, values);
            w.Raw(row.ToArray());
            n++;
        }
        return n;
    }

    static TdsType Map(DbColumn c)
    {
        var t = ((MySqlDbColumn)c).ProviderType;
        long size = c.ColumnSize ?? 0;
        switch (t)
        {
            case MySqlDbType.Bool: return TdsType.Bit();
            case MySqlDbType.Bit: return size == 1 ? TdsType.Bit() : TdsType.Int(8);
            case MySqlDbType.Byte: case MySqlDbType.UByte: return TdsType.Int(1);
            case MySqlDbType.Int16: case MySqlDbType.Year: return TdsType.Int(2);
            case MySqlDbType.UInt16: case MySqlDbType.Int24: case MySqlDbType.UInt24: case MySqlDbType.Int32: return TdsType.Int(4);
            case MySqlDbType.UInt32: case MySqlDbType.Int64: return TdsType.Int(8);
            case MySqlDbType.UInt64: return TdsType.Decimal(20, 0);
            case MySqlDbType.Decimal: case MySqlDbType.NewDecimal:
                {
                    int p = Math.Clamp(c.NumericPrecision ?? 38, 1, 38);
                    return TdsType.Decimal(p, Math.Clamp(c.NumericScale ?? 0, 0, p));
                }
            case MySqlDbType.Float: return TdsType.Float(4);
            case MySqlDbType.Double: return TdsType.Float(8);
            case MySqlDbType.Date: case MySqlDbType.Newdate: return TdsType.Date();
            // DATETIME and TIMESTAMP columns both go out as datetime2, and ColumnTypes stores
            // T-SQL datetime as DATETIME(3), so a column declared datetime comes back as datetime2
            // here, where SQL Server reports datetime.
            case MySqlDbType.DateTime: case MySqlDbType.Timestamp: return TdsType.DateTime2();
            case MySqlDbType.Time: return TdsType.Time();
            case MySqlDbType.Guid: return TdsType.Guid();
            case MySqlDbType.Null: return TdsType.Int(4);
            case MySqlDbType.Binary: case MySqlDbType.VarBinary: case MySqlDbType.TinyBlob: case MySqlDbType.Blob:
            case MySqlDbType.MediumBlob: case MySqlDbType.LongBlob: case MySqlDbType.Geometry:
                return TdsType.VarBinary(size);
            default: return TdsType.NVarChar(size);
        }
    }
}
