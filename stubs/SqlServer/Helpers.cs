// SQL Server stand-in: helper functions kept in the MariaDB database `sqlserver_standin`. The
// rewritten SQL calls them where MariaDB has no construct of the right result type (CAST AS int
// or bit, COUNT as int) or where SQL Server has a built-in that MariaDB lacks (OBJECT_ID, DB_ID).
using MySqlConnector;

namespace SqlServerStandIn;

static class Helpers
{
    const string H = Rewriter.H;

    static string[] Ddl(string instance) => new[]
    {
        $"CREATE DATABASE IF NOT EXISTS {H} CHARACTER SET utf8mb4",
        $"CREATE OR REPLACE FUNCTION {H}.to_int(v DECIMAL(65,10)) RETURNS INT DETERMINISTIC NO SQL RETURN TRUNCATE(v, 0)",
        $"CREATE OR REPLACE FUNCTION {H}.to_bigint(v DECIMAL(65,10)) RETURNS BIGINT DETERMINISTIC NO SQL RETURN TRUNCATE(v, 0)",
        $"CREATE OR REPLACE FUNCTION {H}.to_smallint(v DECIMAL(65,10)) RETURNS SMALLINT DETERMINISTIC NO SQL RETURN TRUNCATE(v, 0)",
        $"CREATE OR REPLACE FUNCTION {H}.to_tinyint(v DECIMAL(65,10)) RETURNS TINYINT UNSIGNED DETERMINISTIC NO SQL RETURN TRUNCATE(v, 0)",
        // BIT(1) keeps its type through CASE, UNION and materialized derived tables (TINYINT(1) does not)
        $"CREATE OR REPLACE FUNCTION {H}.to_bit(v DECIMAL(65,10)) RETURNS BIT(1) DETERMINISTIC NO SQL RETURN v <> 0",
        $"CREATE OR REPLACE FUNCTION {H}.db_id(n VARCHAR(128)) RETURNS INT READS SQL DATA " +
            "RETURN (SELECT CRC32(LOWER(SCHEMA_NAME)) & 0x7FFFFFFF FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = n)",
        $"CREATE OR REPLACE FUNCTION {H}.db_name(i INT) RETURNS VARCHAR(64) READS SQL DATA " +
            "RETURN (SELECT SCHEMA_NAME FROM information_schema.SCHEMATA WHERE CRC32(LOWER(SCHEMA_NAME)) & 0x7FFFFFFF = i LIMIT 1)",
        // SERVERPROPERTY(name): what this stand-in reports about itself (the version matches LOGINACK)
        $"CREATE OR REPLACE FUNCTION {H}.serverproperty(p VARCHAR(128)) RETURNS VARCHAR(128) DETERMINISTIC NO SQL RETURN CASE LOWER(p) " +
            "WHEN 'engineedition' THEN '4' WHEN 'productversion' THEN '15.0.4000.0' WHEN 'productlevel' THEN 'RTM' " +
            "WHEN 'edition' THEN 'Express Edition (64-bit)' WHEN 'islocaldb' THEN '0' WHEN 'isintegratedsecurityonly' THEN '1' " +
            $"WHEN 'instancename' THEN '{instance}' WHEN 'machinename' THEN @@hostname WHEN 'servername' THEN CONCAT(@@hostname, '\\\\{instance}') " +
            "WHEN 'collation' THEN 'SQL_Latin1_General_CP1_CI_AS' ELSE NULL END",
        // OBJECT_ID('[db.][dbo.]name'[, type]): U/table, V/view, P/procedure, FN/function; any other type, or none, finds any kind
        $@"CREATE OR REPLACE FUNCTION {H}.object_id(cur VARCHAR(64), n VARCHAR(400), typ VARCHAR(20)) RETURNS INT READS SQL DATA
BEGIN
  DECLARE s VARCHAR(400) DEFAULT REPLACE(REPLACE(REPLACE(n, '[', ''), ']', ''), '`', '');
  DECLARE nm VARCHAR(128) DEFAULT SUBSTRING_INDEX(s, '.', -1);
  DECLARE d VARCHAR(64) DEFAULT IF(LENGTH(s) - LENGTH(REPLACE(s, '.', '')) >= 2, SUBSTRING_INDEX(s, '.', 1), cur);
  DECLARE t VARCHAR(20) DEFAULT UPPER(TRIM(IFNULL(typ, '')));
  DECLARE k VARCHAR(2) DEFAULT CASE WHEN t IN ('U', 'TABLE') THEN 'U' WHEN t IN ('V', 'VIEW') THEN 'V'
    WHEN t IN ('P', 'PC', 'PROCEDURE') THEN 'P' WHEN t IN ('FN', 'IF', 'TF', 'FUNCTION') THEN 'FN' ELSE '' END;
  IF d IS NULL THEN RETURN NULL; END IF;
  IF (k IN ('', 'U', 'V') AND EXISTS (SELECT 1 FROM information_schema.TABLES WHERE TABLE_SCHEMA = d AND TABLE_NAME = nm
        AND (k = '' OR (k = 'U' AND TABLE_TYPE = 'BASE TABLE') OR (k = 'V' AND TABLE_TYPE = 'VIEW'))))
     OR (k IN ('', 'P', 'FN') AND EXISTS (SELECT 1 FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = d AND ROUTINE_NAME = nm
        AND (k = '' OR (k = 'P' AND ROUTINE_TYPE = 'PROCEDURE') OR (k = 'FN' AND ROUTINE_TYPE = 'FUNCTION')))) THEN
    RETURN CRC32(LOWER(CONCAT(d, '.', nm))) & 0x7FFFFFFF;
  END IF;
  RETURN NULL;
END",
    };

    public static void Install(string connectionString, string instance)
    {
        using var c = new MySqlConnection(connectionString);
        c.Open();
        foreach (var sql in Ddl(instance))
            using (var cmd = new MySqlCommand(sql, c)) cmd.ExecuteNonQuery();
    }
}
