// SQL Server stand-in (not the real server): lets the project's System.Data.SqlClient code run on this machine.
// It listens on 127.0.0.1 (TDS, see Tds.cs) and runs every batch on a local MariaDB through MySqlConnector,
// translating the T-SQL the project sends (TSql.cs, Session.cs). Names compare case-insensitively, as on SQL Server
// (MariaDB runs with lower_case_table_names=1 and a _ci collation).
//   serve <port> <mariadb-socket>                 accept clients
//   load <mariadb-socket> <database> <file.sql>... drop and create the database, then run the files in order,
//                                                  batches separated by GO lines, through the same translation
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using MySqlConnector;

namespace SqlServerStandIn
{
    static class Program
    {
        public const string ServerName = "STANDIN";
        static bool trace = Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") == "1";
        static readonly object logLock = new object();

        public static void Log(string msg) { lock (logLock) Console.Error.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff ") + msg); }
        public static void Trace(string sql) { if (trace) Log("sql: " + sql); }

        static int Main(string[] args)
        {
            if (args.Length < 2) { Console.Error.WriteLine("usage: serve <port> <mariadb-socket> | load <mariadb-socket> <database> <file.sql>..."); return 2; }
            string socket = args[0] == "serve" ? args[2] : args[1];
            Session.MySqlBase = $"Server={socket};Protocol=Unix;User ID=root;AllowUserVariables=True;IgnoreCommandTransaction=True;" +
                                "ConvertZeroDateTime=True;NoBackslashEscapes=True;Pooling=True;CharacterSet=utf8mb4;DefaultCommandTimeout=0";
            Setup();
            if (args[0] == "serve") { Listener.Serve(int.Parse(args[1])); return 0; }
            return Load(args[2], args[3..]);
        }

        /// <summary>The stand-in's own schema: the routine registry, helper functions, and master.</summary>
        static void Setup()
        {
            using var conn = new MySqlConnection(Session.MySqlBase);
            conn.Open();
            foreach (var sql in new[]
            {
                "CREATE DATABASE IF NOT EXISTS master",
                "CREATE DATABASE IF NOT EXISTS tsql",
                "CREATE TABLE IF NOT EXISTS tsql.routines (db VARCHAR(64) NOT NULL, name VARCHAR(128) NOT NULL, type VARCHAR(2) NOT NULL, definition LONGTEXT NOT NULL, PRIMARY KEY (db, name))",
                "CREATE OR REPLACE FUNCTION tsql.to_int(x DECIMAL(65,10)) RETURNS INT DETERMINISTIC NO SQL RETURN TRUNCATE(x, 0)",
                "CREATE OR REPLACE FUNCTION tsql.to_bigint(x DECIMAL(65,10)) RETURNS BIGINT DETERMINISTIC NO SQL RETURN TRUNCATE(x, 0)",
                "CREATE OR REPLACE FUNCTION tsql.to_bit(x DECIMAL(65,10)) RETURNS TINYINT(1) DETERMINISTIC NO SQL RETURN IF(x IS NULL, NULL, x <> 0)",
            })
                using (var cmd = new MySqlCommand(sql, conn)) cmd.ExecuteNonQuery();
        }

        static int Load(string database, string[] files)
        {
            using (var conn = new MySqlConnection(Session.MySqlBase))
            {
                conn.Open();
                foreach (var sql in new[] { $"DROP DATABASE IF EXISTS `{database}`", $"CREATE DATABASE `{database}`", $"DELETE FROM tsql.routines WHERE db = LOWER('{database}')" })
                    using (var cmd = new MySqlCommand(sql, conn)) cmd.ExecuteNonQuery();
            }
            using var session = new Session(database);
            foreach (var f in files)
            {
                var batches = Regex.Split(File.ReadAllText(f), @"^\s*GO\s*;?\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase);
                foreach (var b in batches)
                {
                    if (b.Trim().Length == 0) continue;
                    session.Out = new Response();
                    if (!session.RunBatch(b, Response.TokDone))
                    {
                        Console.Error.WriteLine($"{f}: {string.Join("; ", session.Out.Errors)}\n--- batch:\n{b.Trim()}");
                        return 1;
                    }
                }
                Console.WriteLine($"{database}: {Path.GetFileName(f)} loaded");
            }
            return 0;
        }
    }
}
