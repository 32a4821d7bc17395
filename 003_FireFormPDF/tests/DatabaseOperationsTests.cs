/*
 * Runs Save against a TdsServer.dll process started with dotnet on a free loopback port, loaded
 * with a schema file. The tests then read the lines that process prints to standard output. One
 * test checks that each 1095-B item becomes a 122-column row sent to the save procedure. Another
 * feeds three broken schemas and checks for a failed result that carries the SqlException and the
 * procedure name.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using RalriTo.Forms2025;
using Xunit;

public class DatabaseOperationsTests
{
    /// <summary>
    /// This is the schema file copied next to the test binaries, under Database.
    /// </summary>
    private static readonly string Schema = Path.Combine(AppContext.BaseDirectory, "Database", "Forms2025_1095_B.sql");

    /// <summary>The SQL Server stand-in, started on a free port of this machine with a schema file.</summary>
    private sealed class StandIn : IDisposable
    {
        private readonly Process process;
        public readonly List<string> Lines = new List<string>();
        public readonly string ConnectionString;

        public StandIn(string schemaFile)
        {
            // Binding to port 0 lets the system pick a free port. The listener is stopped at once
            // so the server process can bind that port.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            process = Process.Start(new ProcessStartInfo("dotnet") { ArgumentList = { Path.Combine(AppContext.BaseDirectory, "TdsServer.dll"), port.ToString(), schemaFile }, RedirectStandardOutput = true });
            // Output events arrive on another thread, which is why Lines is changed only under its
            // lock.
            process.OutputDataReceived += (_, e) => { if (e.Data != null) lock (Lines) Lines.Add(e.Data); };
            process.BeginOutputReadLine();
            // Waits for the first output line before connecting. The tests skip that line when
            // they look for saved rows.
            Wait(1);
            // Pooling is off, so each test opens a fresh connection to its own process.
            ConnectionString = $"Data Source=127.0.0.1,{port};User ID=host;Password=unused;Encrypt=false;Pooling=false";
        }

        /// <summary>
        /// Polls up to 100 times at 100 ms, about ten seconds, then returns a copy of whatever
        /// lines have arrived, even if there are fewer than count.
        /// </summary>
        public List<string> Wait(int count)
        {
            for (int i = 0; i < 100 && Lines.Count < count; i++) Thread.Sleep(100);
            lock (Lines) return Lines.ToList();
        }

        public void Dispose() => process.Kill();
    }

    /// <summary>
    /// Holds two forms and one string. Save should store only the two forms.
    /// </summary>
    private static readonly List<object> Items = new List<object>
    {
        new _1095_B { IssuerName = "Blue Plan", ResponsibleDateOfBirth = new DateTime(1980, 5, 6), CoveredName = new[] { "Ann Doe" } },
        "not a form",
        new _1095_B { IssuerName = "Green Plan", Void = true },
    };

    [Fact]
    public void SaveSendsEachFormAsARowOfTheTableType()
    {
        using var server = new StandIn(Schema);

        var result = new _1095_B_DatabaseOperations().Save(Items, new SqlConnection(server.ConnectionString), null);

        Assert.True(result.Success);
        // Three lines are expected: the first output line plus one row per form.
        var rows = server.Wait(3).Skip(1).ToList();
        Assert.Equal(2, rows.Count);
        // Each row line starts with the procedure and the table type, then the values joined by
        // "|". Void and Corrected come first.
        Assert.StartsWith("Forms2025.Save_1095_B Forms2025.1095-B_tbl: False|False|", rows[0]);
        Assert.Contains("|1980-05-06 00:00:00|", rows[0]);
        Assert.Contains("|Blue Plan|", rows[0]);
        Assert.Contains("|Ann Doe|", rows[0]);
        Assert.StartsWith("Forms2025.Save_1095_B Forms2025.1095-B_tbl: True|False|", rows[1]);
        // A form with no covered data still sends all 122 values.
        Assert.Equal(122, rows[1].Split('|').Length);
    }

    /// <summary>
    /// Each schema breaks one thing: the table type is missing, the procedure is missing, or the
    /// table type has only 2 columns.
    /// </summary>
    [Theory]
    [InlineData("CREATE PROCEDURE Forms2025.Save_1095_B @rows Forms2025.[1095-B_tbl] READONLY AS", "Cannot find data type Forms2025.1095-B_tbl")]
    [InlineData("CREATE TYPE Forms2025.[1095-B_tbl] AS TABLE (Id INT);", "Could not find stored procedure 'Forms2025.Save_1095_B'")]
    [InlineData("CREATE TYPE Forms2025.[1095-B_tbl] AS TABLE (Id INT, Name NVARCHAR(10));\nCREATE PROCEDURE Forms2025.Save_1095_B @rows Forms2025.[1095-B_tbl] READONLY AS",
                "with 122 column(s) where the corresponding user-defined table type requires 2 column(s)")]
    public void ASchemaThatDoesNotFitGivesAFailedResult(string schema, string message)
    {
        string file = Path.GetTempFileName();
        File.WriteAllText(file, schema);
        using var server = new StandIn(file);

        var result = new _1095_B_DatabaseOperations().Save(Items, new SqlConnection(server.ConnectionString), null);

        Assert.False(result.Success);
        Assert.Contains(message, Assert.IsType<SqlException>(result.Exception).Message);
        // When a call fails, Sql names the procedure that was run.
        Assert.Equal(_1095_B_DatabaseOperations.SAVE_PROCEDURE, result.Sql);
        // Only the first output line appears, so no row was recorded.
        Assert.Single(server.Wait(1));
    }
}
