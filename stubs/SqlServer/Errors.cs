// SQL Server stand-in: MariaDB errors as the SQL Server errors a client would get (number and
// message). Add an entry to Map for another MariaDB error number.
using System.Text.RegularExpressions;
using MySqlConnector;

namespace SqlServerStandIn;

static class Errors
{
    static readonly Dictionary<int, Func<string, string, SqlError>> Map_ = new()
    {
        [1146] = (m, q) => new SqlError(208, $"Invalid object name '{Original(Quoted(m, 0)?.Split('.').Last(), q)}'."),
        [1054] = (m, q) => new SqlError(207, $"Invalid column name '{Original(Quoted(m, 0)?.Split('.').Last(), q)}'."),
        [1305] = (m, q) =>
        {
            var f = Regex.Match(m, @"^(FUNCTION|PROCEDURE) (\S+) does not exist");
            string name = f.Success ? f.Groups[2].Value.Split('.').Last() : "";
            return f.Success && f.Groups[1].Value == "FUNCTION"
                ? new SqlError(195, $"'{Original(name, q)}' is not a recognized built-in function name.", 15)
                : new SqlError(2812, $"Could not find stored procedure '{Original(name, q)}'.");
        },
        [1062] = (m, q) => new SqlError(2627, $"Violation of UNIQUE KEY constraint '{Quoted(m, 1)}'. Cannot insert duplicate key. The duplicate key value is ({Quoted(m, 0)})."),
        [1451] = (m, q) => new SqlError(547, $"The DELETE statement conflicted with the REFERENCE constraint. ({m})"),
        [1452] = (m, q) => new SqlError(547, $"The INSERT statement conflicted with the FOREIGN KEY constraint. ({m})"),
        [1048] = (m, q) => new SqlError(515, $"Cannot insert the value NULL into column '{Quoted(m, 0)}'; column does not allow nulls. INSERT fails."),
        [1064] = (m, q) => new SqlError(102, $"Incorrect syntax ({m})", 15),
        [1049] = (m, q) => new SqlError(911, $"Database '{Quoted(m, 0)}' does not exist. Make sure that the name is entered correctly."),
        [1050] = (m, q) => new SqlError(2714, $"There is already an object named '{Quoted(m, 0)}' in the database."),
        [1213] = (m, q) => new SqlError(1205, "Transaction was deadlocked on lock resources with another process and has been chosen as the deadlock victim. Rerun the transaction.", 13),
        [1205] = (m, q) => new SqlError(1222, "Lock request time out period exceeded."),
        [1406] = (m, q) => new SqlError(8152, "String or binary data would be truncated."),
        [1264] = (m, q) => new SqlError(8115, $"Arithmetic overflow error converting expression to data type. ({m})"),
        [1365] = (m, q) => new SqlError(8134, "Divide by zero error encountered."),
        [1318] = (m, q) => new SqlError(8144, $"Procedure or function has too many arguments specified. ({m})"),
        [1644] = (m, q) => new SqlError(50000, m),
    };

    /// <summary>
    /// A MariaDB error number with no entry in Map_ becomes SQL Server error 50000 carrying the
    /// MariaDB text, so a client sees 50000 where SQL Server would raise a specific error number
    /// for the same fault.
    /// </summary>
    public static SqlError Map(MySqlException e, string tsql) =>
        Map_.TryGetValue(e.Number, out var f) ? f(e.Message, tsql ?? "") : new SqlError(50000, $"MariaDB error {e.Number}: {e.Message}");

    static string Quoted(string m, int n)
    {
        var ms = Regex.Matches(m, "'([^']*)'");
        return n < ms.Count ? ms[n].Groups[1].Value : null;
    }

    /// <summary>The name as the T-SQL wrote it (MariaDB reports table names in lower case).</summary>
    static string Original(string name, string tsql)
    {
        if (name == null) return "";
        var m = Regex.Match(tsql, @"((?:\[?dbo\]?\.)?)\[?(" + Regex.Escape(name) + @")\]?", RegexOptions.IgnoreCase);
        return m.Success ? (m.Groups[1].Value.Length > 0 ? "dbo." : "") + m.Groups[2].Value : name;
    }
}
