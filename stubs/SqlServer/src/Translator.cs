// Stand-in for Microsoft SQL Server: turns parsed T-SQL into SQLite SQL and works out the SQL Server type of each result column.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
    sealed class OutCol { public string Name; public SqlType Type; public bool Identity; }

    sealed class Source { public string SqlAlias, Alias, TableName; public List<OutCol> Cols; }

    sealed class Scope
    {
        public List<Source> Sources = new(); public Scope Parent;
        public List<OutCol> SelectCols;   // for ORDER BY on select-list aliases
    }

    sealed class Translator
    {
        readonly Session S; readonly Frame F; string db;
        public readonly Dictionary<string, object> Params = new();
        int n;

        public Translator(Session s, Frame f) { S = s; F = f; db = f.Db; }

        static string Q(string name) => "\"" + name.Replace("\"", "\"\"") + "\"";
        public static string Str(string s) => "'" + s.Replace("'", "''") + "'";
        string NewAlias() => "_t" + (++n);

        public static string LitSql(object v) => v switch
        {
            null => "NULL",
            string s => Str(s),
            long l => l.ToString(CultureInfo.InvariantCulture),
            int i => i.ToString(CultureInfo.InvariantCulture),
            decimal d => d.ToString(CultureInfo.InvariantCulture).Contains('.') ? d.ToString(CultureInfo.InvariantCulture) : d.ToString(CultureInfo.InvariantCulture) + ".0",
            double d => d.ToString("R", CultureInfo.InvariantCulture),
            byte[] b => "X'" + Convert.ToHexString(b) + "'",
            bool b => b ? "1" : "0",
            DateTime dt => Str(SqlType.DateText(dt)),
            _ => Str(Convert.ToString(v, CultureInfo.InvariantCulture))
        };

        string Bind(object storage)
        {
            string name = "@_b" + Params.Count;
            Params[name] = storage ?? DBNull.Value;
            return name;
        }

        // ---------------- names ----------------

        DbInfo Db(string name, NamedTable nt)
        {
            var d = S.Server.Catalog.Get(name ?? db);
            if (d == null) throw new SqlError(208, $"Invalid object name '{Written(nt)}'.");
            return d;
        }

        static string Written(NamedTable nt) => nt.Db != null ? $"{nt.Db}.{nt.Schema ?? ""}.{nt.Name}" : nt.Schema != null ? $"{nt.Schema}.{nt.Name}" : nt.Name;

        public TableInfo Table(NamedTable nt, bool allowView = true)
        {
            var d = Db(nt.Db, nt);
            lock (S.Server.Catalog.Lock)
            {
                if (d.Tables.TryGetValue(nt.Name, out var ti) && (allowView || ti.View == null)) return ti;
            }
            throw new SqlError(208, $"Invalid object name '{Written(nt)}'.");
        }

        // ---------------- SELECT ----------------

        public string Select(SelectStmt s, Scope parent, out List<OutCol> cols)
        {
            if (s.Next == null) return Term(s, parent, out cols, true);
            var parts = new List<string>(); cols = null;
            for (var term = s; term != null; term = term.Next)
            {
                string sql = Term(term, parent, out var tc, false);
                if (term.Top != null) sql = "SELECT * FROM (" + sql + ")";
                if (cols == null) cols = tc;
                else
                {
                    if (tc.Count != cols.Count) throw new SqlError(205, "All queries combined using a UNION, INTERSECT or EXCEPT operator must have an equal number of expressions in their target lists.");
                    for (int i = 0; i < cols.Count; i++) cols[i] = new OutCol { Name = cols[i].Name, Type = Wider(cols[i].Type, tc[i].Type) };
                }
                parts.Add(sql);
                if (term.Next != null) parts.Add(term.SetOp);
            }
            var sb = new StringBuilder(string.Join(" ", parts));
            if (s.OrderBy.Count > 0)
            {
                var outCols = cols;
                sb.Append(" ORDER BY ").Append(string.Join(", ", s.OrderBy.Select(o =>
                {
                    string e = o.E is Lit l && l.Value is long ? LitSql(l.Value)
                        : o.E is ColRef cr && outCols.Any(c => Eq(c.Name, cr.Name)) ? Q(outCols.First(c => Eq(c.Name, cr.Name)).Name)
                        : throw new SqlError(104, "ORDER BY items must appear in the select list if the statement contains a UNION, INTERSECT or EXCEPT operator.");
                    return e + (o.Desc ? " DESC" : "");
                })));
            }
            return sb.ToString();
        }

        static bool Eq(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);

        string Term(SelectStmt s, Scope parent, out List<OutCol> cols, bool withOrder)
        {
            var sc = new Scope { Parent = parent };
            var sb = new StringBuilder("SELECT ");
            if (s.Distinct) sb.Append("DISTINCT ");
            string from = s.From.Count > 0 ? string.Join(", ", s.From.Select(f => Src(f, sc))) : null;
            cols = new List<OutCol>();
            var items = new List<string>();
            int i = 0;
            foreach (var it in s.Items)
            {
                i++;
                if (it.E is StarExpr st)
                {
                    var srcs = st.Qualifier == null ? sc.Sources : sc.Sources.Where(x => Eq(x.Alias ?? x.TableName, st.Qualifier)).ToList();
                    if (srcs.Count == 0) throw new SqlError(4104, $"The multi-part identifier \"{st.Qualifier}\" could not be bound.");
                    foreach (var src in srcs)
                        foreach (var c in src.Cols) { items.Add($"{Q(src.SqlAlias)}.{Q(c.Name)} AS {Q(c.Name)}"); cols.Add(new OutCol { Name = c.Name, Type = c.Type, Identity = c.Identity }); }
                    continue;
                }
                string sql = E(it.E, sc, out var t);
                string name = it.AssignVar != null ? "__a" + i : it.Alias ?? (it.E is ColRef cr ? cr.Name : "");
                var oc = new OutCol { Name = name, Type = t };
                if (it.E is ColRef cr2 && it.Alias == null) oc.Identity = FindCol(cr2, sc)?.Identity ?? false;
                items.Add(sql + " AS " + Q(name.Length > 0 ? name : "__c" + i));
                cols.Add(oc);
            }
            sb.Append(string.Join(", ", items));
            if (from != null) sb.Append(" FROM ").Append(from);
            if (s.Where != null) sb.Append(" WHERE ").Append(E(s.Where, sc, out _));
            if (s.GroupBy.Count > 0) sb.Append(" GROUP BY ").Append(string.Join(", ", s.GroupBy.Select(g => E(g, sc, out _))));
            if (s.Having != null) sb.Append(" HAVING ").Append(E(s.Having, sc, out _));
            if (withOrder && s.OrderBy.Count > 0)
            {
                sc.SelectCols = cols;
                sb.Append(" ORDER BY ").Append(string.Join(", ", s.OrderBy.Select(o => OrderExpr(o.E, sc) + (o.Desc ? " DESC" : ""))));
            }
            if (s.Top != null && !(s.TopPercent && s.Top is Lit pl && Convert.ToDecimal(pl.Value) >= 100))
            {
                if (s.TopPercent) throw new SqlError(102, "TOP … PERCENT below 100 is not supported by this server.", 15);
                sb.Append(" LIMIT ").Append(E(s.Top, sc, out _));
            }
            else if (s.Fetch != null || s.Offset != null)
                sb.Append(" LIMIT ").Append(s.Fetch != null ? E(s.Fetch, sc, out _) : "-1").Append(" OFFSET ").Append(s.Offset != null ? E(s.Offset, sc, out _) : "0");
            return sb.ToString();
        }

        string OrderExpr(Expr e, Scope sc)
        {
            if (e is Lit l && l.Value is long) return LitSql(l.Value);
            if (e is ColRef cr && cr.Parts.Length == 1 && FindCol(cr, sc) == null)
            {
                var c = sc.SelectCols.FirstOrDefault(x => Eq(x.Name, cr.Name));
                if (c != null) return Q(c.Name);
            }
            return E(e, sc, out _);
        }

        string Src(TableSrc ts, Scope sc)
        {
            switch (ts)
            {
                case NamedTable nt:
                    {
                        string alias = NewAlias();
                        var sys = SystemTable(nt, out var sysCols);
                        if (sys != null)
                        {
                            sc.Sources.Add(new Source { SqlAlias = alias, Alias = nt.Alias, TableName = nt.Name, Cols = sysCols });
                            return "(" + sys + ") AS " + Q(alias);
                        }
                        var ti = Table(nt);
                        if (ti.View != null)
                        {
                            string saved = db; db = ti.Db;
                            string vsql;
                            try { vsql = Select(ti.View, null, out var vcols); sc.Sources.Add(new Source { SqlAlias = alias, Alias = nt.Alias, TableName = ti.Name, Cols = vcols }); }
                            finally { db = saved; }
                            return "(" + vsql + ") AS " + Q(alias);
                        }
                        sc.Sources.Add(new Source { SqlAlias = alias, Alias = nt.Alias, TableName = ti.Name, Cols = ti.Cols.Select(c => new OutCol { Name = c.Name, Type = c.Type, Identity = c.Identity }).ToList() });
                        return Q(ti.Db) + "." + Q(ti.Name) + " AS " + Q(alias);
                    }
                case DerivedTable dt:
                    {
                        string sql = Select(dt.Sub, sc.Parent, out var cols);
                        string alias = NewAlias();
                        sc.Sources.Add(new Source { SqlAlias = alias, Alias = dt.Alias, TableName = dt.Alias, Cols = cols });
                        return "(" + sql + ") AS " + Q(alias);
                    }
                case ValuesTable vt:
                    {
                        var cols = new List<OutCol>(); var rows = new List<string>();
                        foreach (var row in vt.Rows)
                        {
                            var vals = new List<string>();
                            for (int i = 0; i < row.Count; i++)
                            {
                                vals.Add(E(row[i], sc, out var t));
                                if (cols.Count <= i) cols.Add(new OutCol { Name = vt.Cols != null && i < vt.Cols.Count ? vt.Cols[i] : "column" + (i + 1), Type = t });
                                else cols[i].Type = Wider(cols[i].Type, t);
                            }
                            rows.Add("(" + string.Join(", ", vals) + ")");
                        }
                        string alias = NewAlias();
                        sc.Sources.Add(new Source { SqlAlias = alias, Alias = vt.Alias, TableName = vt.Alias, Cols = cols });
                        return "(SELECT " + string.Join(", ", cols.Select((c, i) => "column" + (i + 1) + " AS " + Q(c.Name))) + " FROM (VALUES " + string.Join(", ", rows) + ")) AS " + Q(alias);
                    }
                case JoinSrc j:
                    {
                        if (j.Type.EndsWith("APPLY")) throw new SqlError(102, "CROSS/OUTER APPLY is not supported by this server.", 15);
                        string l = Src(j.L, sc), r = Src(j.R, sc);
                        // A parenthesized join on the right (JOIN (a JOIN b ON x) ON y) keeps its parentheses.
                        if (j.R is JoinSrc) r = "(" + r + ")";
                        if (j.Type == "CROSS") return l + " CROSS JOIN " + r;
                        return l + " " + j.Type + " JOIN " + r + " ON " + E(j.On, sc, out _);
                    }
            }
            throw new InvalidOperationException();
        }

        /// <summary>master..sysdatabases, sys.databases, sysobjects, sys.objects, INFORMATION_SCHEMA.TABLES/COLUMNS from the catalog.</summary>
        string SystemTable(NamedTable nt, out List<OutCol> cols)
        {
            cols = null;
            string name = nt.Name.ToLowerInvariant(), schema = (nt.Schema ?? "").ToLowerInvariant();
            var nv = new SqlType(TypeKind.NVarChar, 128);
            var rows = new List<object[]>();
            if (name == "sysdatabases" || (schema == "sys" && name == "databases"))
            {
                cols = new List<OutCol> { new() { Name = "name", Type = nv }, new() { Name = (name == "databases" ? "database_id" : "dbid"), Type = SqlType.SmallInt }, new() { Name = "crdate", Type = SqlType.DateTime } };
                foreach (var d in S.Server.Catalog.All()) rows.Add(new object[] { d.Name, (long)d.Id, System.IO.File.GetCreationTime(d.Path) });
            }
            else if (name == "sysobjects" || (schema == "sys" && (name == "objects" || name == "tables" || name == "views" || name == "procedures")) || (schema == "information_schema" && name == "tables"))
            {
                var d = Db(nt.Db, nt);
                bool info = schema == "information_schema";
                cols = info ? new List<OutCol> { new() { Name = "TABLE_CATALOG", Type = nv }, new() { Name = "TABLE_SCHEMA", Type = nv }, new() { Name = "TABLE_NAME", Type = nv }, new() { Name = "TABLE_TYPE", Type = new SqlType(TypeKind.VarChar, 10) } }
                    : new List<OutCol> { new() { Name = "name", Type = nv }, new() { Name = name == "sysobjects" ? "id" : "object_id", Type = SqlType.Int }, new() { Name = name == "sysobjects" ? "xtype" : "type", Type = new SqlType(TypeKind.Char, 2) }, new() { Name = "type", Type = new SqlType(TypeKind.Char, 2) } };
                lock (S.Server.Catalog.Lock)
                {
                    foreach (var t in d.Tables.Values)
                    {
                        string ty = t.View != null ? "V" : "U";
                        if ((name == "tables" && ty != "U") || (name == "views" && ty != "V") || name == "procedures") continue;
                        rows.Add(info ? new object[] { d.Name, "dbo", t.Name, t.View != null ? "VIEW" : "BASE TABLE" } : new object[] { t.Name, (long)ObjectId(d.Name, t.Name), ty, ty });
                    }
                    if (!info && name != "tables" && name != "views")
                        foreach (var pr in d.Procs.Values) rows.Add(new object[] { pr.Name, (long)ObjectId(d.Name, pr.Name), "P", "P" });
                }
                if (name == "objects" || name == "tables" || name == "views" || name == "procedures") cols.RemoveAt(3);
                if (name == "sysobjects") cols[3].Name = "type";
            }
            else if (schema == "information_schema" && name == "columns")
            {
                var d = Db(nt.Db, nt);
                cols = new List<OutCol> { new() { Name = "TABLE_NAME", Type = nv }, new() { Name = "COLUMN_NAME", Type = nv }, new() { Name = "ORDINAL_POSITION", Type = SqlType.Int }, new() { Name = "DATA_TYPE", Type = nv } };
                lock (S.Server.Catalog.Lock)
                    foreach (var t in d.Tables.Values.Where(x => x.View == null))
                        for (int i = 0; i < t.Cols.Count; i++) rows.Add(new object[] { t.Name, t.Cols[i].Name, (long)(i + 1), t.Cols[i].Type.Kind.ToString().ToLowerInvariant() });
            }
            else return null;
            var cl = cols;
            if (rows.Count == 0) return "SELECT " + string.Join(", ", cl.Select(c => "NULL AS " + Q(c.Name))) + " WHERE 0";
            return "SELECT " + string.Join(", ", cl.Select((c, i) => "column" + (i + 1) + " AS " + Q(c.Name))) + " FROM (VALUES " +
                string.Join(", ", rows.Select(r => "(" + string.Join(", ", r.Take(cl.Count).Select(LitSql)) + ")")) + ")";
        }

        public static int ObjectId(string dbName, string name) => Math.Abs((dbName.ToUpperInvariant() + "." + name.ToUpperInvariant()).Aggregate(17, (h, c) => unchecked(h * 31 + c))) % 2000000000 + 1;

        // ---------------- columns ----------------

        OutCol FindCol(ColRef c, Scope sc) => Resolve(c, sc, false, out _)?.col;

        (Source src, OutCol col)? ResolveCore(ColRef c, Scope sc)
        {
            var qual = c.Parts.Take(c.Parts.Length - 1).Where(x => x.Length > 0).ToArray();
            for (var s = sc; s != null; s = s.Parent)
            {
                var hits = new List<(Source, OutCol)>();
                foreach (var src in s.Sources)
                {
                    if (qual.Length > 0 && !Eq(qual[^1], src.Alias ?? src.TableName)) continue;
                    if (qual.Length > 0 && src.Alias != null && qual.Length > 1) continue;
                    var col = src.Cols.FirstOrDefault(x => Eq(x.Name, c.Name));
                    if (col != null) hits.Add((src, col));
                }
                if (hits.Count > 1) throw new SqlError(209, $"Ambiguous column name '{c.Name}'.");
                if (hits.Count == 1) return hits[0];
            }
            return null;
        }

        (Source src, OutCol col)? Resolve(ColRef c, Scope sc, bool must, out string sql)
        {
            var r = ResolveCore(c, sc);
            sql = null;
            if (r == null)
            {
                if (!must) return null;
                if (c.Parts.Length > 1) throw new SqlError(4104, $"The multi-part identifier \"{string.Join(".", c.Parts)}\" could not be bound.");
                throw new SqlError(207, $"Invalid column name '{c.Name}'.");
            }
            sql = Q(r.Value.src.SqlAlias) + "." + Q(r.Value.col.Name);
            return r;
        }

        // ---------------- expressions ----------------

        public string E(Expr e, Scope sc, out SqlType t)
        {
            switch (e)
            {
                case Lit l: t = l.Type; return LitSql(l.Value);
                case VarRef v: return Var(v.Name, out t);
                case ColRef c: { var r = Resolve(c, sc, true, out var sql); t = r.Value.col.Type; return sql; }
                case StarExpr: throw new SqlError(102, "Incorrect syntax near '*'.", 15);
                case FuncCall f: return Func(f, sc, out t);
                case CastExpr ce: return Cast(ce, sc, out t);
                case UnaryExpr u:
                    {
                        string x = E(u.E, sc, out var ut);
                        if (u.Op == "NOT") { t = SqlType.Bit; return "(NOT " + x + ")"; }
                        t = ut; return "(" + u.Op + x + ")";
                    }
                case BinaryExpr b: return Binary(b, sc, out t);
                case IsNullExpr isn: t = SqlType.Bit; return "(" + E(isn.E, sc, out _) + (isn.Not ? " IS NOT NULL)" : " IS NULL)");
                case InExpr ie:
                    {
                        string x = E(ie.E, sc, out var xt);
                        string list;
                        if (ie.Sub != null) { list = Select(ie.Sub, sc, out var sc2); }
                        else list = string.Join(", ", ie.List.Select(le => Coerce(le, xt, sc)));
                        t = SqlType.Bit;
                        return "(" + x + (xt.IsString ? " COLLATE TSQL" : "") + (ie.Not ? " NOT IN (" : " IN (") + list + "))";
                    }
                case BetweenExpr be:
                    {
                        string x = E(be.E, sc, out var xt);
                        t = SqlType.Bit;
                        return "(" + x + (xt.IsString ? " COLLATE TSQL" : "") + (be.Not ? " NOT BETWEEN " : " BETWEEN ") + Coerce(be.Lo, xt, sc) + " AND " + Coerce(be.Hi, xt, sc) + ")";
                    }
                case ExistsExpr ex: t = SqlType.Bit; return "EXISTS (" + Select(ex.Sub, sc, out _) + ")";
                case SubqueryExpr sq:
                    {
                        string sql = Select(sq.Sub, sc, out var cols);
                        if (cols.Count != 1) throw new SqlError(116, "Only one expression can be specified in the select list when the subquery is not introduced with EXISTS.");
                        t = cols[0].Type; return "(" + sql + ")";
                    }
                case CaseExpr ce:
                    {
                        var sb = new StringBuilder("(CASE");
                        SqlType ot = null;
                        if (ce.Operand != null) { sb.Append(' ').Append(E(ce.Operand, sc, out ot)); if (ot.IsString) sb.Append(" COLLATE TSQL"); }
                        SqlType rt = null;
                        foreach (var (w, th) in ce.Whens)
                        {
                            sb.Append(" WHEN ").Append(ot != null ? Coerce(w, ot, sc) : E(w, sc, out _));
                            sb.Append(" THEN ").Append(E(th, sc, out var tt)); rt = rt == null ? tt : Wider(rt, tt);
                        }
                        if (ce.Else != null) { sb.Append(" ELSE ").Append(E(ce.Else, sc, out var et)); rt = rt == null ? et : Wider(rt, et); }
                        t = rt ?? SqlType.Int; return sb.Append(" END)").ToString();
                    }
            }
            throw new SqlError(102, "Unsupported expression.", 15);
        }

        /// <summary>An expression compared with a value of type <paramref name="to"/> (string literals become dates where a date is compared).</summary>
        string Coerce(Expr e, SqlType to, Scope sc)
        {
            string s = E(e, sc, out var t);
            return Adapt(s, t, to, e);
        }

        static string Adapt(string s, SqlType t, SqlType to, Expr e)
        {
            if (to.IsDate && t.IsString)
            {
                if (e is Lit l && l.Value is string str) return LitSql(SqlType.DateTime.ToStorage(str));
                return "tsql_dt(" + s + ")";
            }
            if (to.IsNumeric && t.IsString) return "CAST(" + s + (to.IsInteger ? " AS INTEGER)" : " AS REAL)");
            return s;
        }

        string Binary(BinaryExpr b, Scope sc, out SqlType t)
        {
            switch (b.Op)
            {
                case "AND": case "OR":
                    t = SqlType.Bit; return "(" + E(b.L, sc, out _) + " " + b.Op + " " + E(b.R, sc, out _) + ")";
                case "LIKE": case "NOT LIKE":
                    {
                        t = SqlType.Bit;
                        string s = "(" + E(b.L, sc, out _) + " " + b.Op + " " + E(b.R, sc, out _);
                        if (b.Escape != null) s += " ESCAPE " + E(b.Escape, sc, out _);
                        return s + ")";
                    }
                case "=": case "<>": case "<": case ">": case "<=": case ">=":
                    {
                        string l = E(b.L, sc, out var lt), r = E(b.R, sc, out var rt);
                        r = Adapt(r, rt, lt, b.R); l = Adapt(l, lt, rt, b.L);
                        t = SqlType.Bit;
                        bool str = lt.IsString && rt.IsString || (lt.IsString && rt.Kind == TypeKind.Null) || (rt.IsString && lt.Kind == TypeKind.Null);
                        return "(" + l + " " + b.Op + " " + r + (str ? " COLLATE TSQL)" : ")");
                    }
            }
            {
                string l = E(b.L, sc, out var lt), r = E(b.R, sc, out var rt);
                if (b.Op == "+" && (lt.IsString || lt.Kind == TypeKind.Null) && (rt.IsString || rt.Kind == TypeKind.Null) && !(lt.Kind == TypeKind.Null && rt.Kind == TypeKind.Null))
                {
                    bool uni = lt.IsUnicode || rt.IsUnicode;
                    int len = lt.Length < 0 || rt.Length < 0 ? -1 : lt.Length + rt.Length;
                    if (len > (uni ? 4000 : 8000)) len = uni ? 4000 : 8000;
                    t = new SqlType(uni ? TypeKind.NVarChar : TypeKind.VarChar, len);
                    return "(" + l + " || " + r + ")";
                }
                if ((b.Op == "+" || b.Op == "-") && lt.IsDate && (rt.IsNumeric))
                { t = SqlType.DateTime; return "tsql_dateadd('day', " + (b.Op == "-" ? "-(" + r + ")" : r) + ", " + l + ")"; }
                if (lt.IsString) l = "CAST(" + l + (rt.IsInteger ? " AS INTEGER)" : " AS REAL)");
                if (rt.IsString) r = "CAST(" + r + (lt.IsInteger ? " AS INTEGER)" : " AS REAL)");
                t = Arith(b.Op, lt, rt);
                return "(" + l + " " + b.Op + " " + r + ")";
            }
        }

        /// <summary>SQL Server's result type of arithmetic.</summary>
        static SqlType Arith(string op, SqlType a, SqlType b)
        {
            if (a.Kind == TypeKind.Null) return b.Kind == TypeKind.Null ? SqlType.Int : b;
            if (b.Kind == TypeKind.Null) return a;
            if (op is "&" or "|" or "^") return a.Precedence >= b.Precedence ? a : b;
            var hi = a.Precedence >= b.Precedence ? a : b;
            if (hi.Kind != TypeKind.Decimal) return hi.Kind == TypeKind.Bit ? SqlType.Int : hi;
            var (p1, s1) = a.DecimalShape; var (p2, s2) = b.DecimalShape;
            int p, s;
            switch (op)
            {
                case "*": p = p1 + p2 + 1; s = s1 + s2; break;
                case "/": s = Math.Max(6, s1 + p2 + 1); p = p1 - s1 + s2 + s; break;
                case "%": s = Math.Max(s1, s2); p = Math.Min(p1 - s1, p2 - s2) + s; break;
                default: s = Math.Max(s1, s2); p = Math.Max(p1 - s1, p2 - s2) + s + 1; break;
            }
            if (p > 38) { int intd = p - s; s = Math.Max(Math.Min(s, 6), 38 - intd); if (s < 0) s = 0; p = 38; }
            return SqlType.Dec(p, s);
        }

        /// <summary>The type of a CASE/UNION/COALESCE over two types.</summary>
        static SqlType Wider(SqlType a, SqlType b)
        {
            if (a.Kind == TypeKind.Null) return b;
            if (b.Kind == TypeKind.Null) return a;
            if (a.IsString && b.IsString)
            {
                bool uni = a.IsUnicode || b.IsUnicode;
                var k = a.Kind == TypeKind.Text || b.Kind == TypeKind.Text || a.Kind == TypeKind.NText || b.Kind == TypeKind.NText ? (uni ? TypeKind.NText : TypeKind.Text)
                    : (a.Kind == b.Kind && (a.Kind == TypeKind.Char || a.Kind == TypeKind.NChar)) ? a.Kind : (uni ? TypeKind.NVarChar : TypeKind.VarChar);
                return new SqlType(k, a.Length < 0 || b.Length < 0 ? -1 : Math.Max(a.Length, b.Length));
            }
            if (a.Kind == TypeKind.Decimal && b.Kind == TypeKind.Decimal || (a.Kind == TypeKind.Decimal && b.IsInteger) || (b.Kind == TypeKind.Decimal && a.IsInteger))
            {
                var (p1, s1) = a.DecimalShape; var (p2, s2) = b.DecimalShape;
                int s = Math.Max(s1, s2); return SqlType.Dec(Math.Max(p1 - s1, p2 - s2) + s, s);
            }
            return a.Precedence >= b.Precedence ? a : b;
        }

        string Var(string name, out SqlType t)
        {
            switch (name.ToUpperInvariant())
            {
                case "@@ROWCOUNT": t = SqlType.Int; return S.RowCount.ToString(CultureInfo.InvariantCulture);
                case "@@SPID": t = SqlType.SmallInt; return S.Spid.ToString(CultureInfo.InvariantCulture);
                case "@@TRANCOUNT": t = SqlType.Int; return S.TranCount.ToString(CultureInfo.InvariantCulture);
                case "@@IDENTITY": t = SqlType.Dec(38, 0); return LitSql(S.LastIdentity);
                case "@@ERROR": t = SqlType.Int; return "0";
                case "@@FETCH_STATUS": t = SqlType.Int; return "-1";
                case "@@VERSION": t = new SqlType(TypeKind.NVarChar, 300); return Str(Server.VersionText);
                case "@@SERVERNAME": t = new SqlType(TypeKind.NVarChar, 128); return Str(Environment.MachineName);
                case "@@LANGUAGE": t = new SqlType(TypeKind.NVarChar, 128); return Str("us_english");
            }
            if (!F.Vars.TryGetValue(name, out var v)) throw new SqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
            t = v.Type;
            return Bind(v.Type.ToStorage(v.Value));
        }

        string Args(FuncCall f, Scope sc, out List<SqlType> types)
        {
            var ts = new List<SqlType>();
            string s = string.Join(", ", f.Args.Select(a => { string x = E(a, sc, out var at); ts.Add(at); return x; }));
            types = ts; return s;
        }

        void Arity(FuncCall f, int min, int max)
        {
            if (f.Args.Count < min || f.Args.Count > max)
                throw new SqlError(174, $"The {f.Name.ToLowerInvariant()} function requires {min} argument(s).");
        }

        static SqlType VarcharOf(SqlType t, int len = 0) =>
            new SqlType(t.IsUnicode ? TypeKind.NVarChar : TypeKind.VarChar, len != 0 ? len : t.IsString ? t.Length : 30);

        string Func(FuncCall f, Scope sc, out SqlType t)
        {
            string over = "";
            if (f.Over != null)
            {
                var parts = new List<string>();
                if (f.Over.PartitionBy.Count > 0) parts.Add("PARTITION BY " + string.Join(", ", f.Over.PartitionBy.Select(x => E(x, sc, out _))));
                if (f.Over.OrderBy.Count > 0) parts.Add("ORDER BY " + string.Join(", ", f.Over.OrderBy.Select(o => E(o.E, sc, out _) + (o.Desc ? " DESC" : ""))));
                over = " OVER (" + string.Join(" ", parts) + ")";
            }
            string dist = f.Distinct ? "DISTINCT " : "";
            List<SqlType> at;
            string a;
            switch (f.Name)
            {
                case "COUNT": case "COUNT_BIG":
                    t = f.Name == "COUNT" ? SqlType.Int : SqlType.BigInt;
                    return "count(" + (f.Star ? "*" : dist + Args(f, sc, out _)) + ")" + over;
                case "SUM": case "AVG": case "MIN": case "MAX":
                    {
                        Arity(f, 1, 1); a = Args(f, sc, out at); var x = at[0];
                        if (f.Name == "MIN" || f.Name == "MAX") { t = x; return f.Name.ToLowerInvariant() + "(" + dist + a + ")" + over; }
                        if (x.IsString) throw new SqlError(8117, $"Operand data type {x} is invalid for {f.Name.ToLowerInvariant()} operator.");
                        if (x.Kind == TypeKind.Decimal) t = SqlType.Dec(38, f.Name == "AVG" ? Math.Max((int)x.Scale, 6) : x.Scale);
                        else if (x.Kind == TypeKind.BigInt) t = SqlType.BigInt;
                        else if (x.IsInteger) t = SqlType.Int;
                        else if (x.Kind == TypeKind.Real) t = SqlType.Float;
                        else t = x;
                        if (f.Name == "SUM") return "sum(" + dist + a + ")" + over;
                        return t.IsInteger ? "CAST(avg(" + dist + a + ")" + over + " AS INTEGER)" : "avg(" + dist + a + ")" + over;
                    }
                case "ROW_NUMBER": case "RANK": case "DENSE_RANK":
                    t = SqlType.BigInt; return f.Name.ToLowerInvariant() + "()" + over;
                case "ISNULL":
                    Arity(f, 2, 2); a = Args(f, sc, out at);
                    t = at[0].Kind == TypeKind.Null ? at[1] : at[0];
                    return "ifnull(" + E(f.Args[0], sc, out _) + ", " + Adapt(E(f.Args[1], sc, out _), at[1], t, f.Args[1]) + ")";
                case "COALESCE":
                    a = Args(f, sc, out at); t = at.Aggregate(Wider); return "coalesce(" + a + ")";
                case "NULLIF": Arity(f, 2, 2); a = Args(f, sc, out at); t = at[0]; return "nullif(" + a + ")";
                case "IIF":
                    Arity(f, 3, 3);
                    { string c = E(f.Args[0], sc, out _), x = E(f.Args[1], sc, out var xt), y = E(f.Args[2], sc, out var yt); t = Wider(xt, yt); return "(CASE WHEN " + c + " THEN " + x + " ELSE " + y + " END)"; }
                case "LEN": Arity(f, 1, 1); a = Args(f, sc, out at); t = SqlType.Int; return "length(rtrim(" + a + "))";
                case "DATALENGTH": Arity(f, 1, 1); a = Args(f, sc, out at); t = SqlType.Int; return at[0].IsUnicode ? "(2 * length(" + a + "))" : "length(CAST(" + a + " AS BLOB))";
                case "LTRIM": case "RTRIM": case "UPPER": case "LOWER":
                    Arity(f, 1, 1); a = Args(f, sc, out at); t = VarcharOf(at[0]); return f.Name.ToLowerInvariant() + "(" + a + ")";
                case "TRIM": Arity(f, 1, 1); a = Args(f, sc, out at); t = VarcharOf(at[0]); return "trim(" + a + ", ' ')";
                case "SUBSTRING":
                    Arity(f, 3, 3); a = Args(f, sc, out at); t = VarcharOf(at[0]); return "substr(" + a + ")";
                case "LEFT": case "RIGHT":
                    Arity(f, 2, 2); a = Args(f, sc, out at); t = VarcharOf(at[0]); return "tsql_" + f.Name.ToLowerInvariant() + "(" + a + ")";
                case "REPLACE": Arity(f, 3, 3); a = Args(f, sc, out at); t = VarcharOf(at[0], at[0].IsString && at[0].Length > 0 ? Math.Max(at[0].Length, 8000) : 8000); return "replace(" + a + ")";
                case "CHARINDEX":
                    Arity(f, 2, 3); a = Args(f, sc, out at); t = SqlType.Int; return "tsql_charindex(" + a + (f.Args.Count == 2 ? ", NULL)" : ")");
                case "SPACE": Arity(f, 1, 1); a = Args(f, sc, out at); t = new SqlType(TypeKind.VarChar, 8000); return "tsql_replicate(' ', " + a + ")";
                case "REPLICATE": Arity(f, 2, 2); a = Args(f, sc, out at); t = VarcharOf(at[0], 8000); return "tsql_replicate(" + a + ")";
                case "CONCAT":
                    a = string.Join(" || ", f.Args.Select(x => "coalesce(CAST(" + E(x, sc, out _) + " AS TEXT), '')")); t = new SqlType(TypeKind.NVarChar, 4000); return "(" + a + ")";
                case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": t = SqlType.DateTime; return "tsql_getdate()";
                case "GETUTCDATE": case "SYSUTCDATETIME": t = SqlType.DateTime; return "tsql_getutcdate()";
                case "DATEADD": Arity(f, 2, 2); a = Args(f, sc, out at); t = SqlType.DateTime; return "tsql_dateadd(" + Str(f.DatePart) + ", " + a + ")";
                case "DATEDIFF": Arity(f, 2, 2); a = Args(f, sc, out at); t = SqlType.Int; return "tsql_datediff(" + Str(f.DatePart) + ", " + a + ")";
                case "DATEPART": Arity(f, 1, 1); a = Args(f, sc, out at); t = SqlType.Int; return "tsql_datepart(" + Str(f.DatePart) + ", " + a + ")";
                case "YEAR": case "MONTH": case "DAY": Arity(f, 1, 1); a = Args(f, sc, out at); t = SqlType.Int; return "tsql_datepart(" + Str(f.Name.ToLowerInvariant()) + ", " + a + ")";
                case "ABS": Arity(f, 1, 1); a = Args(f, sc, out at); t = at[0]; return "abs(" + a + ")";
                case "SIGN": Arity(f, 1, 1); a = Args(f, sc, out at); t = at[0]; return "sign(" + a + ")";
                case "ROUND":
                    {
                        Arity(f, 2, 3); string x = E(f.Args[0], sc, out var xt), d = E(f.Args[1], sc, out _);
                        t = xt;
                        if (f.Args.Count == 3) return "(CASE WHEN " + E(f.Args[2], sc, out _) + " = 0 THEN round(" + x + ", " + d + ") ELSE CAST(" + x + " * tsql_power(10, " + d + ") AS INTEGER) / tsql_power(10, " + d + ") END)";
                        return xt.IsInteger ? "CAST(round(" + x + ", " + d + ") AS INTEGER)" : "round(" + x + ", " + d + ")";
                    }
                case "FLOOR": case "CEILING":
                    Arity(f, 1, 1); a = Args(f, sc, out at); t = at[0].Kind == TypeKind.Decimal ? SqlType.Dec(at[0].Precision, 0) : at[0];
                    return "tsql_" + f.Name.ToLowerInvariant() + "(" + a + ")";
                case "POWER": Arity(f, 2, 2); a = Args(f, sc, out at); t = at[0].IsInteger ? SqlType.Int : SqlType.Float; return (t.IsInteger ? "CAST(tsql_power(" + a + ") AS INTEGER)" : "tsql_power(" + a + ")");
                case "NEWID": t = new SqlType(TypeKind.UniqueIdentifier); return "tsql_newid()";
                case "ISNUMERIC": Arity(f, 1, 1); a = Args(f, sc, out at); t = SqlType.Int; return "tsql_isnumeric(" + a + ")";
                case "SCOPE_IDENTITY": case "IDENT_CURRENT": t = SqlType.Dec(38, 0); return LitSql(S.LastIdentity);
                case "OBJECT_ID":
                    {
                        Arity(f, 1, 2);
                        if (!(f.Args[0] is Lit l && l.Value is string on)) throw new SqlError(102, "OBJECT_ID takes a name here.", 15);
                        t = SqlType.Int;
                        var nt = new Parser(on).TableName();
                        var d = S.Server.Catalog.Get(nt.Db ?? db);
                        if (d == null) return "NULL";
                        lock (S.Server.Catalog.Lock)
                            return d.Tables.ContainsKey(nt.Name) || d.Procs.ContainsKey(nt.Name) ? ObjectId(d.Name, nt.Name).ToString(CultureInfo.InvariantCulture) : "NULL";
                    }
                case "DB_NAME": t = new SqlType(TypeKind.NVarChar, 128); return Str(db);
                case "DB_ID": t = SqlType.SmallInt; return (S.Server.Catalog.Get(db)?.Id ?? 0).ToString(CultureInfo.InvariantCulture);
                case "USER_NAME": case "SUSER_SNAME": case "SUSER_NAME": case "SYSTEM_USER": case "CURRENT_USER": case "USER":
                    t = new SqlType(TypeKind.NVarChar, 128); return Str(S.User ?? "");
                case "HOST_NAME": t = new SqlType(TypeKind.NVarChar, 128); return Str(S.HostName ?? "");
                case "APP_NAME": t = new SqlType(TypeKind.NVarChar, 128); return Str(S.AppName ?? "");
            }
            throw new SqlError(195, $"'{f.Name}' is not a recognized built-in function name.", 15);
        }

        string Cast(CastExpr c, Scope sc, out SqlType t)
        {
            string x = E(c.E, sc, out var xt);
            t = c.Type;
            if (t.IsString)
            {
                string s;
                if (xt.IsDate) s = "tsql_str(" + x + ", " + (c.Style != null ? "CAST(" + E(c.Style, sc, out _) + " AS TEXT)" : "NULL") + ")";
                else if (xt.Kind == TypeKind.Decimal && xt.Scale > 0) s = "printf('%." + xt.Scale + "f', " + x + ")";
                else if (xt.Kind == TypeKind.Money) s = "printf('%.2f', " + x + ")";
                else s = "CAST(" + x + " AS TEXT)";
                return t.Length > 0 ? "substr(" + s + ", 1, " + t.Length + ")" : s;
            }
            if (t.Kind == TypeKind.Bit) return "(CASE WHEN " + x + " IS NULL THEN NULL WHEN " + (xt.IsString ? "upper(trim(" + x + ")) = 'TRUE' OR " : "") + "CAST(" + x + " AS REAL) <> 0 THEN 1 ELSE 0 END)";
            if (t.IsInteger) return "CAST(" + (xt.IsString ? "CAST(" + x + " AS REAL)" : x) + " AS INTEGER)";
            if (t.Kind == TypeKind.Decimal) return "round(CAST(" + x + " AS REAL), " + t.Scale + ")";
            if (t.Kind == TypeKind.Money || t.Kind == TypeKind.SmallMoney) return "round(CAST(" + x + " AS REAL), 4)";
            if (t.Kind == TypeKind.Float || t.Kind == TypeKind.Real) return "CAST(" + x + " AS REAL)";
            if (t.IsDate) return xt.IsDate ? x : "tsql_dt(" + x + ")";
            if (t.IsBinary) return "CAST(" + x + " AS BLOB)";
            return x;
        }

        // ---------------- INSERT / UPDATE / DELETE ----------------

        string ToColumn(Expr e, ColumnInfo col, Scope sc)
        {
            if (e == null) throw new SqlError(102, "DEFAULT in a VALUES list is not supported by this server.", 15);
            string s = E(e, sc, out var t);
            if (col.Type.IsDate && !t.IsDate && t.Kind != TypeKind.Null) return e is Lit l && l.Value is string str ? LitSql(SqlType.DateTime.ToStorage(str)) : "tsql_dt(" + s + ")";
            if (col.Type.IsInteger && t.Kind == TypeKind.Decimal) return "CAST(" + s + " AS INTEGER)";
            if (col.Type.IsString && !t.IsString && t.Kind != TypeKind.Null) return "CAST(" + s + " AS TEXT)";
            if (col.Type.Kind == TypeKind.Decimal || col.Type.Kind == TypeKind.Money || col.Type.Kind == TypeKind.SmallMoney)
                return "round(" + s + ", " + (col.Type.Kind == TypeKind.Decimal ? col.Type.Scale : 4) + ")";   // stored as SQLite REAL: keep the declared scale
            return s;
        }

        public string Insert(InsertStmt s, out TableInfo ti)
        {
            ti = Table(s.Target, false);
            var tab = ti;
            List<ColumnInfo> cols;
            if (s.Cols != null)
            {
                cols = s.Cols.Select(c => tab.Col(c) ?? throw new SqlError(207, $"Invalid column name '{c}'.")).ToList();
                var idc = cols.FirstOrDefault(c => c.Identity);
                if (idc != null) throw new SqlError(544, $"Cannot insert explicit value for identity column in table '{ti.Name}' when IDENTITY_INSERT is set to OFF.");
            }
            else cols = ti.Cols.Where(c => !c.Identity).ToList();
            string head = "INSERT INTO " + Q(ti.Db) + "." + Q(ti.Name);
            if (s.DefaultValues) return head + " DEFAULT VALUES";
            head += " (" + string.Join(", ", cols.Select(c => Q(c.Name))) + ") ";
            var sc = new Scope();
            if (s.Rows != null)
            {
                var rows = new List<string>();
                foreach (var row in s.Rows)
                {
                    if (row.Count != cols.Count)
                        throw new SqlError(row.Count > cols.Count ? 110 : 109, row.Count > cols.Count
                            ? "There are fewer columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement."
                            : "There are more columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.");
                    rows.Add("(" + string.Join(", ", row.Select((e, i) => ToColumn(e, cols[i], sc))) + ")");
                }
                return head + "VALUES " + string.Join(", ", rows);
            }
            string sel = Select(s.Source, null, out var scols);
            if (scols.Count != cols.Count) throw new SqlError(120, "The select list for the INSERT statement contains fewer items than the insert list. The number of SELECT values must match the number of INSERT columns.");
            return head + sel;
        }

        /// <summary>Finds the UPDATE/DELETE target among the FROM sources and takes it out (inner-join conditions move to WHERE).</summary>
        List<TableSrc> SplitTarget(NamedTable target, List<TableSrc> from, out NamedTable found, List<Expr> extraWhere)
        {
            NamedTable hit = null;
            bool Matches(TableSrc ts) => ts is NamedTable nt && target.Schema == null && target.Db == null
                ? Eq(nt.Alias ?? nt.Name, target.Name) || (nt.Alias == null && Eq(nt.Name, target.Name))
                : ts is NamedTable nt2 && Eq(nt2.Name, target.Name) && nt2.Alias == null;
            var rest = new List<TableSrc>();
            foreach (var ts in from)
            {
                if (hit == null && Matches(ts)) { hit = (NamedTable)ts; continue; }
                if (hit == null && ts is JoinSrc j)
                {
                    var chain = new List<JoinSrc>(); TableSrc cur = j;
                    while (cur is JoinSrc cj && cj.Type == "INNER") { chain.Add(cj); cur = cj.L; }
                    if (Matches(cur))
                    {
                        hit = (NamedTable)cur; chain.Reverse();
                        foreach (var cj in chain) { rest.Add(cj.R); extraWhere.Add(cj.On); }
                        continue;
                    }
                }
                rest.Add(ts);
            }
            found = hit;
            return rest;
        }

        public string Update(UpdateStmt u, out TableInfo ti)
        {
            if (u.Top != null) throw new SqlError(102, "UPDATE TOP is not supported by this server.", 15);
            var extra = new List<Expr>();
            NamedTable target = u.Target; List<TableSrc> rest = new();
            if (u.From.Count > 0)
            {
                rest = SplitTarget(u.Target, u.From, out var found, extra);
                if (found == null) { rest = u.From; target = u.Target; }
                else target = found;
            }
            ti = Table(target, false);
            var sc = new Scope();
            string alias = NewAlias();
            sc.Sources.Add(new Source { SqlAlias = alias, Alias = target.Alias, TableName = ti.Name, Cols = ti.Cols.Select(c => new OutCol { Name = c.Name, Type = c.Type }).ToList() });
            string from = rest.Count > 0 ? string.Join(", ", rest.Select(r => Src(r, sc))) : null;
            var sets = new List<string>();
            foreach (var st in u.Sets)
            {
                if (st.Var != null) throw new SqlError(102, "SET @variable in UPDATE is not supported by this server.", 15);
                var col = ti.Col(st.Col.Name) ?? throw new SqlError(207, $"Invalid column name '{st.Col.Name}'.");
                if (col.Identity) throw new SqlError(8102, $"Cannot update identity column '{col.Name}'.");
                Expr e = st.E;
                if (st.Op != "=") e = new BinaryExpr { Op = st.Op.Substring(0, 1), L = new ColRef { Parts = new[] { col.Name } }, R = st.E };
                sets.Add(Q(col.Name) + " = " + ToColumn(e, col, sc));
            }
            var sb = new StringBuilder("UPDATE " + Q(ti.Db) + "." + Q(ti.Name) + " AS " + Q(alias) + " SET " + string.Join(", ", sets));
            if (from != null) sb.Append(" FROM ").Append(from);
            var where = new List<string>();
            foreach (var x in extra) where.Add(E(x, sc, out _));
            if (u.Where != null) where.Add(E(u.Where, sc, out _));
            if (where.Count > 0) sb.Append(" WHERE ").Append(string.Join(" AND ", where));
            return sb.ToString();
        }

        public string Delete(DeleteStmt d, out TableInfo ti)
        {
            if (d.Top != null) throw new SqlError(102, "DELETE TOP is not supported by this server.", 15);
            if (d.From.Count == 0)
            {
                ti = Table(d.Target, false);
                var sc = new Scope(); string alias = NewAlias();
                sc.Sources.Add(new Source { SqlAlias = alias, Alias = d.Target.Alias, TableName = ti.Name, Cols = ti.Cols.Select(c => new OutCol { Name = c.Name, Type = c.Type }).ToList() });
                return "DELETE FROM " + Q(ti.Db) + "." + Q(ti.Name) + " AS " + Q(alias) + (d.Where != null ? " WHERE " + E(d.Where, sc, out _) : "");
            }
            var extra = new List<Expr>();
            SplitTarget(d.Target, d.From, out var found, extra);
            var target = found ?? d.Target;
            ti = Table(target, false);
            var sc2 = new Scope();
            string from = string.Join(", ", (found == null ? d.From.Prepend(d.Target) : d.From).Select(r => Src(r, sc2)));
            var src = sc2.Sources.First(x => Eq(x.Alias ?? x.TableName, target.Alias ?? target.Name));
            string inner = "SELECT " + Q(src.SqlAlias) + ".rowid FROM " + from + (d.Where != null ? " WHERE " + E(d.Where, sc2, out _) : "");
            return "DELETE FROM " + Q(ti.Db) + "." + Q(ti.Name) + " WHERE rowid IN (" + inner + ")";
        }

        // ---------------- DDL ----------------

        public string CreateTable(CreateTableStmt ct, DbInfo d)
        {
            var parts = new List<string>();
            var ident = ct.Cols.FirstOrDefault(c => c.Identity);
            var pk = ct.PrimaryKey ?? ct.Cols.Where(c => c.PrimaryKey).Select(c => c.Name).ToList();
            foreach (var c in ct.Cols)
            {
                if (c.Identity) { parts.Add(Q(c.Name) + " INTEGER PRIMARY KEY AUTOINCREMENT"); continue; }
                var sb = new StringBuilder(Q(c.Name) + " " + c.Type.SqliteDecl);
                if (c.Type.IsString) sb.Append(" COLLATE TSQL");
                bool nullable = c.Nullable && !pk.Contains(c.Name, StringComparer.OrdinalIgnoreCase);
                if (!nullable) sb.Append(" NOT NULL");
                if (c.Default != null)
                {
                    string def = c.Default is FuncCall fc && (fc.Name == "GETDATE" || fc.Name == "SYSDATETIME") ? "(strftime('%Y-%m-%d %H:%M:%f', 'now', 'localtime'))"
                        : c.Default is Lit l ? (c.Type.IsDate && l.Value is string sv ? LitSql(SqlType.DateTime.ToStorage(sv)) : LitSql(l.Value))
                        : "(" + E(c.Default, new Scope(), out _) + ")";
                    sb.Append(" DEFAULT ").Append(def);
                }
                if (c.Unique) sb.Append(" UNIQUE");
                parts.Add(sb.ToString());
            }
            if (pk.Count > 0) parts.Add((ident != null && !pk.Contains(ident.Name, StringComparer.OrdinalIgnoreCase) ? "UNIQUE (" : ident != null ? "UNIQUE (" : "PRIMARY KEY (") + string.Join(", ", pk.Select(Q)) + ")");
            foreach (var u in ct.Uniques) parts.Add("UNIQUE (" + string.Join(", ", u.Select(Q)) + ")");
            return "CREATE TABLE " + Q(d.Name) + "." + Q(ct.Name.Name) + " (" + string.Join(", ", parts) + ")";
        }
    }
}
