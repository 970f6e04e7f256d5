// Stand-in for Microsoft SQL Server: its databases (one SQLite file each) and what they hold (tables, procedures).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    sealed class ColumnInfo { public string Name; public SqlType Type; public bool Identity; }

    sealed class TableInfo
    {
        public string Db, Name; public List<ColumnInfo> Cols = new();
        public ColumnInfo Col(string n) => Cols.FirstOrDefault(c => string.Equals(c.Name, n, StringComparison.OrdinalIgnoreCase));
    }

    sealed class ProcInfo { public string Db, Name; public List<ProcParam> Params; public List<Stmt> Body; }

    sealed class DbInfo
    {
        public string Name, Path; public int Id;
        public Dictionary<string, TableInfo> Tables = new(StringComparer.OrdinalIgnoreCase);
        public Dictionary<string, ProcInfo> Procs = new(StringComparer.OrdinalIgnoreCase);
    }

    /// <summary>All databases of the server. Shared by every session; guarded by its own lock.</summary>
    sealed class Catalog
    {
        public readonly string Dir;
        readonly Dictionary<string, DbInfo> dbs = new(StringComparer.OrdinalIgnoreCase);
        public int Version;   // bumps when a database is added, so sessions attach it
        public readonly object Lock = new();

        public Catalog(string dir)
        {
            Dir = Path.GetFullPath(dir);
            Directory.CreateDirectory(Dir);
            foreach (var f in Directory.GetFiles(Dir, "*.mdf.sqlite").OrderBy(x => x)) Load(Path.GetFileName(f)[..^".mdf.sqlite".Length]);
            // Only master is created here, while SQL Server always also has tempdb, model and
            // msdb.
            if (!Exists("master")) Create("master");
        }

        public bool Exists(string db) { lock (Lock) return dbs.ContainsKey(db); }
        public DbInfo Get(string db) { lock (Lock) return dbs.TryGetValue(db, out var d) ? d : null; }
        public List<DbInfo> All() { lock (Lock) return dbs.Values.OrderBy(d => d.Id).ToList(); }

        public static SqliteConnection Open(string file)
        {
            var c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file, Pooling = false }.ToString());
            c.Open();
            Functions.Register(c);
            return c;
        }

        public DbInfo Create(string name)
        {
            lock (Lock)
            {
                if (dbs.ContainsKey(name)) throw new SqlError(1801, $"Database '{name}' already exists. Choose a different database name.");
                // Database names here may hold only letters, digits and underscores, and anything
                // else gives error 102. SQL Server also accepts other characters in a delimited
                // name, such as [my-db].
                if (name.Length == 0 || name.Any(ch => !(char.IsLetterOrDigit(ch) || ch == '_'))) throw new SqlError(102, $"Incorrect syntax near '{name}'.", 15);
                string path = Path.Combine(Dir, name + ".mdf.sqlite");
                using (var c = Open(path))
                using (var cmd = c.CreateCommand())
                {
                    cmd.CommandText = "PRAGMA journal_mode=WAL; CREATE TABLE IF NOT EXISTS __catalog(seq INTEGER PRIMARY KEY, kind TEXT, name TEXT COLLATE NOCASE, text TEXT);";
                    cmd.ExecuteNonQuery();
                }
                // Ids count from 1 in the order databases are loaded (files sorted by name) or
                // created, so master is not always 1. In SQL Server, master is always database 1.
                var d = new DbInfo { Name = name, Path = path, Id = dbs.Count + 1 };
                dbs[name] = d; Version++;
                return d;
            }
        }

        void Load(string name)
        {
            var d = new DbInfo { Name = name, Path = Path.Combine(Dir, name + ".mdf.sqlite"), Id = dbs.Count + 1 };
            dbs[name] = d; Version++;
            using var c = Open(d.Path);
            using var cmd = c.CreateCommand();
            cmd.CommandText = "SELECT kind, text FROM __catalog ORDER BY seq";
            using var r = cmd.ExecuteReader();
            while (r.Read())
            {
                var stmt = new Parser(r.GetString(1)).ParseBatch().Single();
                Register(d, stmt);
            }
        }

        /// <summary>Adds a created object to the in-memory catalog.</summary>
        public void Register(DbInfo d, Stmt s)
        {
            lock (Lock)
            {
                switch (s)
                {
                    case CreateTableStmt ct:
                        var ti = new TableInfo { Db = d.Name, Name = ct.Name.Name };
                        foreach (var c in ct.Cols) ti.Cols.Add(new ColumnInfo { Name = c.Name, Type = c.Type, Identity = c.Identity });
                        d.Tables[ti.Name] = ti; break;
                    case CreateProcStmt cp:
                        d.Procs[cp.Name.Name] = new ProcInfo { Db = d.Name, Name = cp.Name.Name, Params = cp.Params, Body = new Parser(cp.Body).ParseBatch() }; break;
                }
            }
        }
    }
}
