// Stand-in for Microsoft SQL Server (the ERP's database server, which cannot be had here): listens on 127.0.0.1,
// speaks the TDS that System.Data.SqlClient sends (PRELOGIN without encryption, LOGIN7, SQL batches, RPC,
// transaction-manager requests) and runs the statements on SQLite, one file per database in the data folder.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;

namespace SqlServerStandIn
{
    sealed class Server
    {
        public readonly Catalog Catalog;
        readonly Dictionary<string, string> logins;
        TcpListener listener;
        readonly List<TcpClient> clients = new();
        int nextSpid = 51;
        volatile bool stopping;

        public Server(string dataDir, Dictionary<string, string> logins) { Catalog = new Catalog(dataDir); this.logins = logins; }

        static int Main(string[] args)
        {
            int port = 1433; string data = null; var logins = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            var sqls = new List<(string db, string file)>();
            for (int i = 0; i < args.Length; i++)
            {
                string a = args[i], v = i + 1 < args.Length ? args[i + 1] : null;
                switch (a)
                {
                    case "--port": port = int.Parse(v); i++; break;
                    case "--data": data = v; i++; break;
                    case "--login": { int c = v.IndexOf(':'); logins[v.Substring(0, c)] = v.Substring(c + 1); i++; break; }
                    case "--sql":
                        {
                            int e = v.IndexOf('=');
                            sqls.Add(e > 0 && !File.Exists(v) ? (v.Substring(0, e), v.Substring(e + 1)) : (null, v)); i++; break;
                        }
                    default:
                        Console.Error.WriteLine("usage: SqlServer --port N --data DIR --login user:password … [--sql file.sql | --sql DB=file.sql] …");
                        return 2;
                }
            }
            if (data == null || logins.Count == 0) { Console.Error.WriteLine("SqlServer: --data and at least one --login are needed"); return 2; }
            bool fresh = !Directory.Exists(data) || !Directory.EnumerateFiles(data, "*.mdf.sqlite").Any();
            var server = new Server(data, logins);
            if (fresh)
            {
                foreach (var (db, file) in sqls)
                {
                    try { server.Load(db, file); }
                    catch (SqlError e) { Console.Error.WriteLine($"SqlServer: {file}: line {e.LineNo}: Msg {e.Number}: {e.Message}"); return 1; }
                }
            }
            else if (sqls.Count > 0) Console.WriteLine($"SqlServer: data folder {data} holds databases already; the --sql files are not loaded again");
            return server.Serve(port);
        }

        /// <summary>Runs a .sql script (GO-separated batches). With a database name the script runs there (created if missing);
        /// otherwise its own USE statements choose (a USE of an unknown database creates it).</summary>
        public void Load(string db, string file)
        {
            var s = new Session(this, 0) { User = "sa", Sink = new NullSink() };
            using (s)
            {
                s.Db = "master";
                if (db != null) { if (!Catalog.Exists(db)) Catalog.Create(db); s.Db = db; }
                int line = 1;
                foreach (var batch in Lexer.SplitGo(File.ReadAllText(file)))
                {
                    foreach (var st in new Parser(batch).ParseBatch().OfType<UseStmt>())
                        if (!Catalog.Exists(st.Db)) Catalog.Create(st.Db);
                    try { s.RunBatch(batch); }
                    catch (SqlError e) { e.LineNo += line - 1; throw; }
                    line += batch.Count(ch => ch == '\n') + 1;
                }
            }
        }

        int Serve(int port)
        {
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            using var sigterm = PosixSignalRegistration.Create(PosixSignal.SIGTERM, c => { c.Cancel = true; Stop(); });
            Console.CancelKeyPress += (o, e) => { e.Cancel = true; Stop(); };
            Console.WriteLine($"SqlServer: listening on 127.0.0.1:{((IPEndPoint)listener.LocalEndpoint).Port}, data in {Catalog.Dir}");
            Console.Out.Flush();
            while (!stopping)
            {
                TcpClient c;
                try { c = listener.AcceptTcpClient(); }
                catch (SocketException) { break; }
                catch (ObjectDisposedException) { break; }
                c.NoDelay = true;
                lock (clients) clients.Add(c);
                int spid = Interlocked.Increment(ref nextSpid);
                new Thread(() => Handle(c, spid)) { IsBackground = true, Name = "tds" + spid }.Start();
            }
            Console.WriteLine("SqlServer: stopped");
            return 0;
        }

        void Stop()
        {
            stopping = true;
            try { listener.Stop(); } catch { }
            lock (clients) foreach (var c in clients) try { c.Close(); } catch { }
        }

        // ---------------- one connection ----------------

        void Handle(TcpClient client, int spid)
        {
            var net = client.GetStream();
            var w = new TdsWriter(net);
            var session = new Session(this, spid);
            var sink = new TdsSink(w);
            session.Sink = sink;
            try
            {
                while (true)
                {
                    var msg = TdsReader.ReadMessage(net);
                    if (msg == null) break;
                    var (type, status, data) = msg.Value;
                    sink.Reset();
                    try
                    {
                        switch (type)
                        {
                            case 0x12: PreLogin(w); break;
                            case 0x10: if (!Login(w, session, data)) return; break;
                            case 0x06: w.Done(0xFD, 0x20, 0, 0); w.Flush(true); break;
                            default:
                                if (session.User == null) return;
                                if ((status & 0x18) != 0) session.Reset();
                                Request(type, data, session, sink);
                                break;
                        }
                    }
                    catch (IOException) { break; }
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            catch (Exception e) { Console.Error.WriteLine("SqlServer: connection " + spid + ": " + e); }
            finally
            {
                session.Dispose();
                lock (clients) clients.Remove(client);
                try { client.Close(); } catch { }
            }
        }

        /// <summary>
        /// The reply always sets ENCRYPTION to not supported, so the client has to log in and work
        /// unencrypted, whereas SQL Server can negotiate TLS at this step.
        /// </summary>
        static void PreLogin(TdsWriter w)
        {
            // VERSION, ENCRYPTION (ENCRYPT_NOT_SUP), INSTOPT, THREADID, MARS
            var opts = new (byte tok, byte[] data)[] { (0, new byte[] { 11, 0, 0x0C, 0x38, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[0]), (4, new byte[] { 0 }) };
            int off = opts.Length * 5 + 1;
            foreach (var (tok, d) in opts) { w.Byte(tok); w.Byte((byte)(off >> 8)); w.Byte((byte)off); w.Byte((byte)(d.Length >> 8)); w.Byte((byte)d.Length); off += d.Length; }
            w.Byte(0xFF);
            foreach (var (_, d) in opts) w.Bytes(d);
            w.Flush(true);
        }

        bool Login(TdsWriter w, Session s, byte[] d)
        {
            string Field(int at, bool password = false)
            {
                int off = BitConverter.ToUInt16(d, at), len = BitConverter.ToUInt16(d, at + 2);
                if (len == 0) return "";
                var b = new byte[len * 2]; Buffer.BlockCopy(d, off, b, 0, b.Length);
                if (password) for (int i = 0; i < b.Length; i++) { int x = b[i] ^ 0xA5; b[i] = (byte)(((x << 4) & 0xF0) | (x >> 4)); }
                return Encoding.Unicode.GetString(b);
            }
            int packetSize = BitConverter.ToInt32(d, 8);
            bool integrated = (d[25] & 0x80) != 0;
            string user = Field(40), pwd = Field(44, true), db = Field(68);
            // Integrated (Windows) authentication is always refused, and only the user and
            // password pairs given with --login are accepted; SQL Server also accepts Windows
            // logins.
            if (integrated || !logins.TryGetValue(user, out var want) || want != pwd)
            {
                w.Message(true, 18456, 1, 14, integrated ? "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication." : $"Login failed for user '{user}'.", "", 1);
                w.Done(0xFD, 0x02, 0, 0); w.Flush(true);
                return false;
            }
            s.User = user;
            var sink = (TdsSink)s.Sink;
            try { s.ChangeDatabase(db.Length > 0 ? db : "master", true); }
            catch (SqlError e)
            {
                w.Message(true, e.Number, 1, e.Class, e.Message, "", 1);
                w.Message(true, 18456, 1, 14, $"Login failed for user '{user}'.", "", 1);
                w.Done(0xFD, 0x02, 0, 0); w.Flush(true);
                return false;
            }
            s.LoginDb = s.Db;
            w.EnvChange(7, TdsWriter.BBytes(TdsWriter.Collation), new byte[] { 0 });
            w.EnvChange(2, TdsWriter.BStr("us_english"), TdsWriter.BStr(""));
            if (packetSize >= 512 && packetSize <= 32767)
            {
                w.EnvChange(4, TdsWriter.BStr(packetSize.ToString()), TdsWriter.BStr("4096"));
            }
            // LOGINACK: interface, TDS 7.4, program name, version 11.0.3128
            var prog = "Microsoft SQL Server";
            w.Byte(0xAD); w.UShort(1 + 4 + 1 + prog.Length * 2 + 4); w.Byte(1); w.Bytes(new byte[] { 0x74, 0, 0, 4 }); w.BVarChar(prog); w.Bytes(new byte[] { 11, 0, 0x0C, 0x38 });
            w.Done(0xFD, 0, 0, 0);
            w.Flush(true);
            if (packetSize >= 512 && packetSize <= 32767) w.PacketSize = packetSize;
            sink.Discard = false;
            return true;
        }

        void Request(byte type, byte[] data, Session s, TdsSink sink)
        {
            var r = new TdsReader(data);
            var w = sink.W;
            try
            {
                switch (type)
                {
                    case 0x01:   // SQL batch
                        r.SkipAllHeaders();
                        sink.Batch = true;
                        s.RunBatch(r.Rest());
                        sink.Finish(false);
                        break;
                    case 0x03:   // RPC
                        r.SkipAllHeaders();
                        Rpc(r, s, sink);
                        break;
                    case 0x0E:   // transaction manager request
                        r.SkipAllHeaders();
                        ushort req = r.UShort();
                        switch (req)
                        {
                            case 5: s.Begin(); break;
                            case 7: s.Commit(); while (s.TranCount > 0) s.Commit(); break;
                            case 8: s.Rollback(); break;
                            // Only requests 5, 7 and 8 (begin, commit, rollback) are served; every
                            // other transaction-manager request, such as save or promote, fails
                            // here with 8509, where SQL Server would carry it out.
                            case 0: throw new SqlError(8509, "Distributed transactions are not supported by this server.");
                            default: throw new SqlError(8509, "Transaction promotion is not supported by this server.");
                        }
                        w.Done(0xFD, 0, 0, 0); w.Flush(true);
                        break;
                    default:
                        throw new SqlError(8016, $"TDS message type {type} is not supported by this server.");
                }
            }
            catch (SqlError e)
            {
                w.Message(true, e.Number, e.State, e.Class, e.Message, sink.ProcName ?? "", e.LineNo);
                sink.Finish(true);
            }
        }

        void Rpc(TdsReader r, Session s, TdsSink sink)
        {
            string procName; int procId = 0;
            ushort nameLen = r.UShort();
            if (nameLen == 0xFFFF) { procId = r.UShort(); procName = procId == 10 ? "sp_executesql" : "#" + procId; }
            else procName = r.Unicode(nameLen);
            r.UShort();   // option flags
            var prms = new List<RpcParam>();
            while (!r.AtEnd)
            {
                byte peek = r.Byte();
                // Several RPC calls packed into one message are refused here, whereas SQL Server
                // runs them one after another.
                if (peek == 0x80 || peek == 0xFF) throw new SqlError(8016, "Batched RPC calls are not supported by this server.");
                r.Pos--;
                var p = new RpcParam { Name = r.BVarChar() };
                byte flags = r.Byte();
                p.Output = (flags & 1) != 0; p.IsDefault = (flags & 2) != 0;
                p.Type = r.TypeInfo(out var tds, out var maxLen);
                p.Value = r.Value(p.Type, tds, maxLen);
                if (p.Value is DateTime dt && p.Type.Kind == TypeKind.DateTime) p.Value = dt;
                prms.Add(p);
            }
            sink.Batch = false;
            int ret = 0;
            List<RpcParam> outs;
            if (procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || procId == 10)
            {
                if (prms.Count == 0) throw new SqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.");
                string sql = Convert.ToString(prms[0].Value) ?? "";
                var vals = prms.Skip(2).ToList();   // statement, parameter declarations, then the values
                foreach (var p in vals) if (p.Type.Kind == TypeKind.Text) p.Type = SqlType.VarCharMax; else if (p.Type.Kind == TypeKind.NText) p.Type = SqlType.NVarCharMax;
                sink.ProcName = "";
                s.ExecuteSql(sql, vals);
                outs = vals;
            }
            else
            {
                // Of the procedures called by id, only sp_executesql (id 10) is served; the
                // others, such as sp_prepare or sp_execute, which SQL Server provides, fail here
                // with 2812.
                if (procId != 0) throw new SqlError(2812, $"Could not find stored procedure '{procName}'.");
                var pi = s.FindProc(new Parser(procName).TableName());
                sink.ProcName = pi.Name;
                ret = s.CallProc(pi, prms, 0);
                outs = prms;
            }
            var w = sink.W;
            w.Byte(0x79); w.Int(ret);
            ushort ord = 0;
            foreach (var p in prms)
            {
                if (p.Output && outs.Contains(p))
                {
                    w.Byte(0xAC); w.UShort(ord); w.BVarChar(p.Name); w.Byte(1); w.UInt(0); w.UShort(0x01);
                    w.TypeInfo(p.Type);
                    w.Value(p.Type, p.Value == null ? null : p.Type.FromStorage(p.Type.ToStorage(p.Value)));
                }
                ord++;
            }
            sink.Finish(false, proc: true);
        }
    }

    /// <summary>Results during a script load go nowhere.</summary>
    sealed class NullSink : ISink
    {
        public void Columns(List<OutCol> cols) { }
        public void Row(List<OutCol> cols, object[] values) { }
        public void Done(byte curCmd, long? count, bool inProc) { }
        public void EnvDatabase(string newDb, string oldDb) { }
        public void EnvTransaction(byte type, ulong newId, ulong oldId) { }
    }

    /// <summary>Writes results as TDS tokens; the last DONE of a batch goes out without DONE_MORE.</summary>
    sealed class TdsSink : ISink
    {
        public readonly TdsWriter W;
        public bool Batch, Discard = true;
        public string ProcName;
        (byte token, ushort status, byte cmd, long count)? pending;
        public TdsSink(TdsWriter w) { W = w; }

        public void Reset() { pending = null; ProcName = null; }

        void FlushPending(bool more)
        {
            if (pending is { } p) W.Done(p.token, (ushort)(p.status | (more ? 1 : 0)), p.cmd, p.count);
            pending = null;
        }

        public void Columns(List<OutCol> cols) { FlushPending(true); W.ColMetadata(cols); }

        public void Row(List<OutCol> cols, object[] values)
        {
            W.Row(cols, values);
            if (W.Buffered > W.PacketSize * 4) W.Flush(false);
        }

        public void Done(byte curCmd, long? count, bool inProc)
        {
            FlushPending(true);
            pending = (inProc || !Batch ? (byte)0xFF : (byte)0xFD, (ushort)(count.HasValue ? 0x10 : 0), curCmd, count ?? 0);
        }

        public void EnvDatabase(string newDb, string oldDb) { FlushPending(true); W.EnvChange(1, TdsWriter.BStr(newDb), TdsWriter.BStr(oldDb)); }

        public void EnvTransaction(byte type, ulong newId, ulong oldId)
        {
            FlushPending(true);
            byte[] id(ulong v) => TdsWriter.BBytes(BitConverter.GetBytes(v));
            W.EnvChange(type, type == 8 ? id(newId) : new byte[] { 0 }, type == 8 ? new byte[] { 0 } : id(oldId));
        }

        /// <summary>Ends the response: the final DONE (or DONEPROC for an RPC).</summary>
        public void Finish(bool error, bool proc = false)
        {
            if (proc || !Batch)
            {
                FlushPending(true);
                W.Done(0xFE, (ushort)(error ? 0x02 : 0), 0xE0, 0);
            }
            else if (error) { FlushPending(true); W.Done(0xFD, 0x02, 0, 0); }
            else if (pending is { } p && p.token == 0xFD) FlushPending(false);
            else { FlushPending(true); W.Done(0xFD, 0, 0, 0); }
            pending = null;
            W.Flush(true);
        }
    }
}
