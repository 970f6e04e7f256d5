// Stand-in for Microsoft SQL Server: one client session — its database, transaction and the T-SQL interpreter
// (batches, sp_executesql, stored procedures: DECLARE, SET, SELECT @v =, IF/ELSE, BEGIN/END, RETURN, OUTPUT parameters).
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    sealed class Var { public SqlType Type; public object Value; }

    sealed class Frame
    {
        public Dictionary<string, Var> Vars = new(StringComparer.OrdinalIgnoreCase);
        public string Db;
        public int Depth;
    }

    /// <summary>Where results go (the TDS writer).</summary>
    interface ISink
    {
        void Columns(List<OutCol> cols);
        void Row(List<OutCol> cols, object[] values);
        void Done(byte curCmd, long? count, bool inProc);
        void EnvDatabase(string newDb, string oldDb);
        void EnvTransaction(byte type, ulong newId, ulong oldId);
    }

    sealed class ReturnSignal : Exception { public int Value; public ReturnSignal(int v) { Value = v; } }

    sealed class Session : IDisposable
    {
        public readonly Server Server;
        public readonly int Spid;
        public string User, Db, LoginDb;
        public long RowCount;
        public int TranCount;
        public ulong TranId;
        public ISink Sink;
        SqliteConnection conn;
        int attachedVersion = -1;
        readonly HashSet<string> attached = new(StringComparer.OrdinalIgnoreCase);
        static ulong tranSeq;

        public Session(Server server, int spid) { Server = server; Spid = spid; }

        public void Dispose()
        {
            try { if (TranCount > 0) Exec("ROLLBACK"); } catch { }
            conn?.Dispose();
        }

        /// <summary>The session's SQLite connection, with every database attached under its name.</summary>
        SqliteConnection Conn
        {
            get
            {
                if (conn == null)
                {
                    conn = Catalog.Open(":memory:");
                    using var c = conn.CreateCommand(); c.CommandText = "PRAGMA busy_timeout = 30000"; c.ExecuteNonQuery();
                }
                if (attachedVersion != Server.Catalog.Version)
                {
                    foreach (var d in Server.Catalog.All())
                    {
                        if (attached.Contains(d.Name)) continue;
                        using var c = conn.CreateCommand();
                        c.CommandText = "ATTACH DATABASE " + Translator.Str(d.Path) + " AS \"" + d.Name + "\"";
                        c.ExecuteNonQuery();
                        attached.Add(d.Name);
                    }
                    attachedVersion = Server.Catalog.Version;
                }
                return conn;
            }
        }

        int Exec(string sql, Dictionary<string, object> prms = null)
        {
            using var c = Conn.CreateCommand();
            c.CommandText = sql;
            if (prms != null) foreach (var kv in prms) c.Parameters.AddWithValue(kv.Key, kv.Value);
            return c.ExecuteNonQuery();
        }

        object Scalar(string sql, Dictionary<string, object> prms)
        {
            using var c = Conn.CreateCommand();
            c.CommandText = sql;
            foreach (var kv in prms) c.Parameters.AddWithValue(kv.Key, kv.Value);
            var v = c.ExecuteScalar();
            return v is DBNull ? null : v;
        }

        // ---------------- entry points ----------------

        public void ChangeDatabase(string db, bool fromLogin = false)
        {
            var d = Server.Catalog.Get(db);
            if (d == null) throw new SqlError(fromLogin ? 4060 : 911, fromLogin ? $"Cannot open database \"{db}\" requested by the login. The login failed." : $"Database '{db}' does not exist. Make sure that the name is entered correctly.", fromLogin ? (byte)11 : (byte)16);
            string old = Db; Db = d.Name;
            Sink?.EnvDatabase(Db, old ?? Db);
        }

        /// <summary>Runs a SQL batch.</summary>
        public void RunBatch(string sql)
        {
            var stmts = new Parser(sql).ParseBatch();
            var f = new Frame { Db = Db };
            try { Run(stmts, f); }
            catch (ReturnSignal) { }
        }

        /// <summary>Runs sp_executesql: the statement with its typed parameters; returns the output parameters' values.</summary>
        public void ExecuteSql(string sql, List<RpcParam> prms)
        {
            var f = new Frame { Db = Db, Depth = 1 };
            foreach (var p in prms) f.Vars[p.Name] = new Var { Type = p.Type, Value = p.Value };
            var stmts = new Parser(sql).ParseBatch();
            try { Run(stmts, f); }
            catch (ReturnSignal) { }
            foreach (var p in prms) if (p.Output) p.Value = f.Vars[p.Name].Value;
        }

        public ProcInfo FindProc(NamedTable name)
        {
            var d = Server.Catalog.Get(name.Db ?? Db);
            if (d != null) lock (Server.Catalog.Lock) if (d.Procs.TryGetValue(name.Name, out var pi)) return pi;
            throw new SqlError(2812, $"Could not find stored procedure '{name.Name}'.");
        }

        /// <summary>Calls a stored procedure with values; output parameters get their new values; returns the return status.</summary>
        public int CallProc(ProcInfo pi, List<RpcParam> args, int depth)
        {
            var f = new Frame { Db = pi.Db, Depth = depth + 1 };
            var bound = new Dictionary<string, RpcParam>(StringComparer.OrdinalIgnoreCase);
            int pos = 0;
            foreach (var a in args)
            {
                ProcParam pp;
                if (a.Name != null && a.Name.Length > 0)
                {
                    string nm = a.Name.StartsWith("@") ? a.Name : "@" + a.Name;
                    pp = pi.Params.FirstOrDefault(x => string.Equals(x.Name, nm, StringComparison.OrdinalIgnoreCase))
                        ?? throw new SqlError(8145, $"{nm} is not a parameter for procedure {pi.Name}.");
                }
                else
                {
                    if (pos >= pi.Params.Count) throw new SqlError(8144, $"Procedure or function {pi.Name} has too many arguments specified.");
                    pp = pi.Params[pos++];
                }
                bound[pp.Name] = a;
                a.Target = pp;
            }
            foreach (var pp in pi.Params)
            {
                object v;
                if (bound.TryGetValue(pp.Name, out var a) && !a.IsDefault) v = pp.Type.FromStorage(pp.Type.ToStorage(a.Value));
                else throw new SqlError(201, $"Procedure or function '{pi.Name}' expects parameter '{pp.Name}', which was not supplied.");
                f.Vars[pp.Name] = new Var { Type = pp.Type, Value = v };
            }
            int ret = 0;
            try { Run(pi.Body, f); }
            catch (ReturnSignal r) { ret = r.Value; }
            foreach (var a in args)
                if (a.Output && a.Target != null && a.Target.Output) { a.Value = f.Vars[a.Target.Name].Value; a.Type = a.Target.Type; }
            return ret;
        }

        // ---------------- the interpreter ----------------

        void Run(List<Stmt> stmts, Frame f)
        {
            foreach (var s in stmts) Run(s, f);
        }

        object Eval(Expr e, Frame f, SqlType to)
        {
            var tr = new Translator(this, f);
            string sql = tr.E(e, new Scope(), out var t);
            var v = Scalar("SELECT " + sql, tr.Params);
            return to.FromStorage(t.Kind == TypeKind.Null ? null : v);
        }

        bool Cond(Expr e, Frame f)
        {
            var tr = new Translator(this, f);
            string sql = tr.E(e, new Scope(), out _);
            return Convert.ToInt64(Scalar("SELECT CASE WHEN " + sql + " THEN 1 ELSE 0 END", tr.Params)) == 1;
        }

        void Done(byte cmd, long? count, Frame f) => Sink.Done(cmd, count, f.Depth > 0);

        void Run(Stmt s, Frame f)
        {
            try { RunCore(s, f); }
            catch (SqliteException ex) { throw Map(ex); }
            catch (SqlError e) { if (e.LineNo == 1 && s.Line > 1) e.LineNo = s.Line; throw; }
        }

        void RunCore(Stmt s, Frame f)
        {
            switch (s)
            {
                case SelectStmt sel: Select(sel, f); break;
                case InsertStmt ins:
                    {
                        var tr = new Translator(this, f);
                        long n = Exec(tr.Insert(ins), tr.Params);
                        RowCount = n; Done(0xC3, n, f);
                        break;
                    }
                case UpdateStmt up:
                    {
                        var tr = new Translator(this, f);
                        long n = Exec(tr.Update(up), tr.Params);
                        RowCount = n; Done(0xC5, n, f);
                        break;
                    }
                case DeleteStmt del:
                    {
                        var tr = new Translator(this, f);
                        long n = Exec(tr.Delete(del), tr.Params);
                        RowCount = n; Done(0xC4, n, f);
                        break;
                    }
                case DeclareStmt dec:
                    foreach (var (name, type) in dec.Vars) f.Vars[name] = new Var { Type = type };
                    break;
                case SetVarStmt sv:
                    {
                        if (!f.Vars.TryGetValue(sv.Name, out var v)) throw new SqlError(137, $"Must declare the scalar variable \"{sv.Name}\".", 15);
                        v.Value = Eval(sv.E, f, v.Type);
                        RowCount = 1;
                        break;
                    }
                case IfStmt ifs:
                    if (Cond(ifs.Cond, f)) Run(ifs.Then, f);
                    else if (ifs.Else != null) Run(ifs.Else, f);
                    break;
                case BlockStmt b: Run(b.Body, f); break;
                case ReturnStmt r: throw new ReturnSignal(r.E == null ? 0 : Convert.ToInt32(Eval(r.E, f, SqlType.Int) ?? 0));
                case ExecStmt ex: ExecProc(ex, f); break;
                case UseStmt u:
                    if (f.Depth > 0) throw new SqlError(154, "a USE database statement is not allowed in a procedure, function or trigger.", 15);
                    ChangeDatabase(u.Db); f.Db = Db; break;
                case CreateTableStmt ct: Ddl(ct, ct.Name, f, d => new Translator(this, f).CreateTable(ct, d)); break;
                case CreateProcStmt cp: Ddl(cp, cp.Name, f, d => null); break;
                // Any statement the interpreter has no case for, such as CREATE INDEX or ALTER
                // TABLE, fails here with error 102, whereas SQL Server would run it.
                default: throw new SqlError(102, "Unsupported statement.", 15);
            }
        }

        void Select(SelectStmt sel, Frame f)
        {
            var tr = new Translator(this, f);
            string sql = tr.Select(sel, null, out var cols);
            bool assign = sel.Items.Any(i => i.AssignVar != null);
            if (assign && sel.Items.Any(i => i.AssignVar == null)) throw new SqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 15);
            using var c = Conn.CreateCommand();
            c.CommandText = sql;
            foreach (var kv in tr.Params) c.Parameters.AddWithValue(kv.Key, kv.Value);
            long n = 0;
            using (var r = c.ExecuteReader())
            {
                if (!assign) Sink.Columns(cols);
                while (r.Read())
                {
                    n++;
                    if (assign)
                    {
                        for (int i = 0; i < sel.Items.Count; i++)
                        {
                            var it = sel.Items[i];
                            if (!f.Vars.TryGetValue(it.AssignVar, out var v)) throw new SqlError(137, $"Must declare the scalar variable \"{it.AssignVar}\".", 15);
                            object val = r.IsDBNull(i) ? null : r.GetValue(i);
                            v.Value = v.Type.FromStorage(cols[i].Type.Kind == TypeKind.Null ? null : val);
                        }
                        continue;
                    }
                    var row = new object[cols.Count];
                    for (int i = 0; i < cols.Count; i++) row[i] = cols[i].Type.FromStorage(r.IsDBNull(i) ? null : r.GetValue(i));
                    Sink.Row(cols, row);
                }
            }
            RowCount = n;
            Done(0xC1, n, f);
        }

        /// <summary>EXEC sp_executesql N'statement', N'@p type, …', @p = value, … (as SqlClient's GetSchema sends it).</summary>
        void ExecProc(ExecStmt ex, Frame f)
        {
            if (!string.Equals(ex.Proc.Name, "sp_executesql", StringComparison.OrdinalIgnoreCase))
                throw new SqlError(102, "EXEC of a procedure inside T-SQL is not supported by this server.", 15);
            string Text(int i) => Convert.ToString(Eval(ex.Args[i].E, f, SqlType.NVarCharMax));
            var decl = (DeclareStmt)new Parser("DECLARE " + Text(1)).ParseBatch()[0];
            ExecuteSql(Text(0), decl.Vars.Select(v => new RpcParam { Name = v.Name, Type = v.Type,
                Value = Eval(ex.Args.First(a => string.Equals(a.Name, v.Name, StringComparison.OrdinalIgnoreCase)).E, f, v.Type) }).ToList());
        }

        void Ddl(Stmt s, NamedTable name, Frame f, Func<DbInfo, string> sqlOf)
        {
            var d = Server.Catalog.Get(name.Db ?? f.Db) ?? throw new SqlError(2702, $"Database '{name.Db}' does not exist.");
            lock (Server.Catalog.Lock)
                if (d.Tables.ContainsKey(name.Name) || d.Procs.ContainsKey(name.Name))
                    throw new SqlError(2714, $"There is already an object named '{name.Name}' in the database.");
            string sql = sqlOf(d);
            _ = Conn;
            if (sql != null) Exec(sql);
            Exec($"INSERT INTO \"{d.Name}\".__catalog(kind, name, text) VALUES (@k, @n, @t)",
                new() { ["@k"] = s.GetType().Name, ["@n"] = name.Name, ["@t"] = s.Text });
            Server.Catalog.Register(d, s);
        }

        // ---------------- transactions ----------------

        public void Begin()
        {
            if (TranCount == 0)
            {
                try { Exec("BEGIN"); }
                catch (SqliteException ex) { throw Map(ex); }
                TranId = ++tranSeq;
                Sink?.EnvTransaction(8, TranId, 0);
            }
            TranCount++;
        }

        public void Commit()
        {
            if (TranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            if (--TranCount == 0)
            {
                Exec("COMMIT");
                Sink?.EnvTransaction(9, 0, TranId);
            }
        }

        public void Rollback()
        {
            if (TranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            TranCount = 0;
            Exec("ROLLBACK");
            Sink?.EnvTransaction(10, 0, TranId);
        }

        /// <summary>Connection reset (a pooled connection handed out again): back to the login database, no open transaction.</summary>
        public void Reset()
        {
            if (TranCount > 0) { TranCount = 0; try { Exec("ROLLBACK"); } catch { } }
            Db = LoginDb; RowCount = 0;
        }

        /// <summary>SQLite errors as SQL Server reports them.</summary>
        SqlError Map(SqliteException ex)
        {
            string m = ex.Message;
            int i = m.IndexOf("constraint failed: ", StringComparison.Ordinal);
            if (ex.SqliteErrorCode == 19 && i >= 0)
            {
                string what = m.Substring(i + "constraint failed: ".Length).Trim().TrimEnd('\'', '.');
                string table = what.Split('.')[0];
                if (m.Contains("NOT NULL"))
                {
                    string col = what.Contains('.') ? what.Substring(what.IndexOf('.') + 1) : what;
                    return new SqlError(515, $"Cannot insert the value NULL into column '{col}', table '{Db}.dbo.{table}'; column does not allow nulls. INSERT fails.");
                }
                if (m.Contains("UNIQUE") || m.Contains("PRIMARY KEY"))
                    return new SqlError(2627, $"Violation of PRIMARY KEY constraint 'PK_{table}'. Cannot insert duplicate key in object 'dbo.{table}'.", 14);
                return new SqlError(547, "The statement conflicted with a constraint: " + what);
            }
            if (ex.SqliteErrorCode == 5 || ex.SqliteErrorCode == 6) return new SqlError(1222, "Lock request time out period exceeded.");
            // SQLite errors with no mapping keep SQLite's own text under number 50000, where SQL
            // Server would give its own error number and message.
            return new SqlError(50000, "SQL Server stand-in: " + m);
        }
    }

    /// <summary>A parameter of an RPC call or EXEC: name, type, value, and whether it is OUTPUT.</summary>
    sealed class RpcParam
    {
        public string Name; public SqlType Type; public object Value; public bool Output, IsDefault;
        public ProcParam Target;
    }
}
