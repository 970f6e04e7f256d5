// Stand-in for Microsoft SQL Server: a parser for the T-SQL subset that the project and the ERP's procedures use.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace SqlServerStandIn
{
    sealed class Parser
    {
        readonly List<Token> t; readonly string src; int p;

        static readonly HashSet<string> Reserved = new(StringComparer.OrdinalIgnoreCase) {
            "SELECT","FROM","WHERE","GROUP","ORDER","HAVING","UNION","EXCEPT","INTERSECT","INSERT","UPDATE","DELETE","SET","IF","ELSE",
            "BEGIN","END","RETURN","DECLARE","EXEC","EXECUTE","WHILE","INNER","LEFT","RIGHT","FULL","CROSS","OUTER","JOIN","ON","AS",
            "WITH","USE","COMMIT","ROLLBACK","PRINT","CREATE","DROP","ALTER","AND","OR","NOT","INTO","VALUES","OPTION","TRUNCATE",
            "GRANT","RAISERROR","BREAK","CONTINUE","SAVE","WHEN","THEN","CASE","IS","NULL","LIKE","IN","BETWEEN","EXISTS","ASC","DESC",
            "BY","TOP","DISTINCT","ALL","OFFSET","FETCH","FOR","GO","APPLY","PIVOT","CURRENT_TIMESTAMP","DEFAULT","OUTPUT","COLLATE" };

        public Parser(string sql) { src = sql; t = Lexer.Lex(sql); }

        Token Cur => t[p];
        Token Peek(int k = 1) => t[Math.Min(p + k, t.Count - 1)];
        bool AtEnd => Cur.Kind == Tok.End;
        bool Is(string kw) => Cur.Is(kw);
        bool IsOp(string op) => Cur.IsOp(op);
        bool Accept(string kw) { if (Is(kw)) { p++; return true; } return false; }
        bool AcceptOp(string op) { if (IsOp(op)) { p++; return true; } return false; }
        SqlError Err() => new SqlError(102, $"Incorrect syntax near '{Cur}'.", 15) { LineNo = Cur.Line };
        void Expect(string kw) { if (!Accept(kw)) throw Err(); }
        void ExpectOp(string op) { if (!AcceptOp(op)) throw Err(); }
        bool IsName => Cur.Kind == Tok.QuotedIdent || (Cur.Kind == Tok.Ident && !Reserved.Contains(Cur.Text));
        string Name() { if (Cur.Kind == Tok.QuotedIdent || Cur.Kind == Tok.Ident) return t[p++].Text; throw Err(); }

        // ---------------- statements ----------------

        public List<Stmt> ParseBatch()
        {
            var list = new List<Stmt>();
            while (true)
            {
                while (AcceptOp(";")) { }
                if (AtEnd) return list;
                list.Add(Statement());
            }
        }

        Stmt Statement()
        {
            int line = Cur.Line;
            int start = Cur.Pos;
            Stmt s = StatementCore();
            s.Line = line; s.Text = src.Substring(start, Cur.Pos - start);
            AcceptOp(";");
            return s;
        }

        Stmt StatementCore()
        {
            if (IsOp("(") ) return SelectFull();
            if (Cur.Kind != Tok.Ident) throw Err();
            string kw = Cur.Text.ToUpperInvariant();
            switch (kw)
            {
                case "SELECT": return SelectFull();
                case "WITH": throw new SqlError(102, "Common table expressions are not supported by this server.", 15);
                case "INSERT": return Insert();
                case "UPDATE": return Update();
                case "DELETE": return Delete();
                case "DECLARE": return Declare();
                case "SET": return SetStmt();
                case "IF":
                    {
                        p++; var s = new IfStmt { Cond = Condition() };
                        s.Then = Statement();
                        if (Accept("ELSE")) s.Else = Statement();
                        return s;
                    }
                case "WHILE": { p++; var s = new WhileStmt { Cond = Condition() }; s.Body = Statement(); return s; }
                case "BREAK": p++; return new BreakStmt();
                case "CONTINUE": p++; return new BreakStmt { Continue = true };
                case "BEGIN":
                    if (Peek().Is("TRAN") || Peek().Is("TRANSACTION")) { p += 2; if (IsName || Cur.Kind == Tok.Var) p++; return new TranStmt { Kind = "BEGIN" }; }
                    if (Peek().Is("TRY") || Peek().Is("CATCH")) throw new SqlError(102, "TRY/CATCH is not supported by this server.", 15);
                    {
                        p++; var b = new BlockStmt();
                        while (!Is("END")) { if (AtEnd) throw Err(); while (AcceptOp(";")) { } if (Is("END")) break; b.Body.Add(Statement()); }
                        p++; return b;
                    }
                case "COMMIT": case "ROLLBACK":
                    p++; if (Accept("TRAN") || Accept("TRANSACTION") || Accept("WORK")) { if (IsName || Cur.Kind == Tok.Var) p++; }
                    return new TranStmt { Kind = kw };
                case "SAVE": p++; Accept("TRAN"); Accept("TRANSACTION"); Name(); return new NoopStmt();
                case "RETURN":
                    {
                        p++; var r = new ReturnStmt();
                        if (!AtEnd && !IsOp(";") && !(Cur.Kind == Tok.Ident && Reserved.Contains(Cur.Text) && !Is("CASE") && !Is("NULL"))) r.E = Expr();
                        return r;
                    }
                case "EXEC": case "EXECUTE": return Exec();
                case "USE": p++; return new UseStmt { Db = Name() };
                case "PRINT": p++; return new PrintStmt { E = Expr() };
                case "RAISERROR":
                    {
                        p++; ExpectOp("("); var r = new RaiserrorStmt { Msg = Expr() }; ExpectOp(","); r.Severity = Expr(); ExpectOp(","); r.State = Expr();
                        while (AcceptOp(",")) Expr();
                        ExpectOp(")"); if (Accept("WITH")) { Name(); while (AcceptOp(",")) Name(); }
                        return r;
                    }
                case "CREATE": return Create();
                case "ALTER":
                    if (Peek().Is("PROCEDURE") || Peek().Is("PROC") || Peek().Is("VIEW")) { p++; var c = Create(); return c; }
                    throw new SqlError(102, "ALTER is not supported by this server.", 15);
                case "DROP":
                    {
                        p++; var d = new DropStmt { Kind = Name().ToUpperInvariant() };
                        if (d.Kind == "PROC") d.Kind = "PROCEDURE";
                        if (Accept("IF")) { Expect("EXISTS"); d.IfExists = true; }
                        d.Name = TableName(); return d;
                    }
                case "TRUNCATE": p++; Expect("TABLE"); return new TruncateStmt { Table = TableName() };
                case "GRANT": case "DENY": case "REVOKE": case "CHECKPOINT": case "DBCC":
                    while (!AtEnd && !IsOp(";") && !(Cur.Kind == Tok.Ident && StatementStarts.Contains(Cur.Text) && Cur.Text.ToUpperInvariant() != kw)) p++;
                    return new NoopStmt();
            }
            throw Err();
        }

        static readonly HashSet<string> StatementStarts = new(StringComparer.OrdinalIgnoreCase) { "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "WHILE", "BEGIN", "END", "COMMIT", "ROLLBACK", "RETURN", "EXEC", "EXECUTE", "USE", "PRINT", "CREATE", "DROP", "GRANT" };

        Stmt SetStmt()
        {
            p++;
            if (Cur.Kind == Tok.Var)
            {
                var s = new SetVarStmt { Name = t[p++].Text };
                if (Cur.Kind == Tok.Op && (Cur.Text == "=" || Cur.Text == "+=" || Cur.Text == "-=" || Cur.Text == "*=" || Cur.Text == "/=")) s.Op = t[p++].Text; else throw Err();
                s.E = Expr(); return s;
            }
            // SET NOCOUNT ON, SET ANSI_NULLS ON, SET TRANSACTION ISOLATION LEVEL …, SET DATEFORMAT mdy …
            if (Accept("TRANSACTION")) { Expect("ISOLATION"); Expect("LEVEL"); while (Cur.Kind == Tok.Ident && !StatementStarts.Contains(Cur.Text)) p++; return new NoopStmt(); }
            string opt = Name(); while (AcceptOp(",")) Name();
            string val = Cur.Kind == Tok.Ident || Cur.Kind == Tok.Num || Cur.Kind == Tok.Str ? t[p++].Text : "";
            return new SetOptionStmt { Name = opt.ToUpperInvariant(), Value = val.ToUpperInvariant() };
        }

        Stmt Declare()
        {
            p++; var d = new DeclareStmt();
            do
            {
                if (Cur.Kind != Tok.Var) throw Err();
                string n = t[p++].Text; Accept("AS");
                if (Is("TABLE") || Is("CURSOR")) throw new SqlError(102, "Table variables and cursors are not supported by this server.", 15);
                var ty = TypeName(); Expr init = null;
                if (AcceptOp("=")) init = Expr();
                d.Vars.Add((n, ty, init));
            } while (AcceptOp(","));
            return d;
        }

        Stmt Exec()
        {
            p++; var e = new ExecStmt();
            if (IsOp("(")) { p++; e.Dynamic = Expr(); ExpectOp(")"); return e; }
            if (Cur.Kind == Tok.Var && Peek().IsOp("=")) { e.ReturnVar = t[p].Text; p += 2; }
            e.Proc = TableName();
            if (AtEnd || IsOp(";") || (Cur.Kind == Tok.Ident && StatementStarts.Contains(Cur.Text) && !(Cur.Is("SET") && false))) return e;
            do
            {
                var a = new ExecArg();
                if (Cur.Kind == Tok.Var && Peek().IsOp("=")) { a.Name = t[p].Text; p += 2; }
                if (Accept("DEFAULT")) a.Default = true; else a.E = Expr();
                if (Accept("OUTPUT") || Accept("OUT")) a.Output = true;
                e.Args.Add(a);
            } while (AcceptOp(","));
            return e;
        }

        Stmt Create()
        {
            p++;
            if (Accept("DATABASE")) { var c = new CreateDbStmt { Name = Name() }; while (!AtEnd && !IsOp(";") && !(Cur.Kind == Tok.Ident && StatementStarts.Contains(Cur.Text))) p++; return c; }
            if (Accept("TABLE")) return CreateTable();
            if (Accept("VIEW"))
            {
                var v = new CreateViewStmt { Name = TableName() };
                Expect("AS"); int start = Cur.Pos;
                v.Select = SelectFull();
                v.Body = src.Substring(start, Cur.Pos - start).Trim().TrimEnd(';');
                return v;
            }
            if (Accept("PROCEDURE") || Accept("PROC"))
            {
                var pr = new CreateProcStmt { Name = TableName() };
                bool paren = AcceptOp("(");
                while (Cur.Kind == Tok.Var)
                {
                    var pp = new ProcParam { Name = t[p++].Text }; Accept("AS"); pp.Type = TypeName();
                    if (AcceptOp("=")) pp.Default = Expr();
                    if (Accept("OUTPUT") || Accept("OUT")) pp.Output = true;
                    Accept("READONLY");
                    pr.Params.Add(pp);
                    if (!AcceptOp(",")) break;
                }
                if (paren) ExpectOp(")");
                if (Accept("WITH")) { Name(); while (AcceptOp(",")) Name(); }
                Expect("AS");
                int start = Cur.Pos;
                var body = new List<Stmt>();
                while (!AtEnd) { while (AcceptOp(";")) { } if (AtEnd) break; body.Add(Statement()); }   // checks the body parses
                pr.Body = src.Substring(start);
                return pr;
            }
            bool unique = Accept("UNIQUE"); Accept("CLUSTERED"); Accept("NONCLUSTERED");
            if (Accept("INDEX"))
            {
                var ix = new CreateIndexStmt { Unique = unique, Name = Name() }; Expect("ON"); ix.Table = TableName(); ExpectOp("(");
                do { ix.Cols.Add(Name()); if (!Accept("ASC")) Accept("DESC"); } while (AcceptOp(","));
                ExpectOp(")");
                SkipWithOn();
                return ix;
            }
            throw Err();
        }

        void SkipWithOn()
        {
            if (Accept("WITH")) { ExpectOp("("); int d = 1; while (d > 0 && !AtEnd) { if (IsOp("(")) d++; if (IsOp(")")) d--; p++; } }
            if (Accept("ON")) Name();
            if (Accept("TEXTIMAGE_ON")) Name();
        }

        Stmt CreateTable()
        {
            var c = new CreateTableStmt { Name = TableName() };
            ExpectOp("(");
            while (true)
            {
                if (Is("CONSTRAINT")) { p++; Name(); }
                if (Accept("PRIMARY"))
                {
                    Expect("KEY"); Accept("CLUSTERED"); Accept("NONCLUSTERED"); c.PrimaryKey = NameList(); SkipWithOn();
                }
                else if (Accept("UNIQUE")) { Accept("CLUSTERED"); Accept("NONCLUSTERED"); c.Uniques.Add(NameList()); SkipWithOn(); }
                else if (Is("CHECK") || Is("FOREIGN")) { SkipConstraint(); }
                else
                {
                    var col = new ColDef { Name = Name() };
                    col.Type = TypeName();
                    while (true)
                    {
                        if (Accept("NOT")) { Expect("NULL"); col.Nullable = false; }
                        else if (Accept("NULL")) col.Nullable = true;
                        else if (Accept("IDENTITY")) { col.Identity = true; if (AcceptOp("(")) { Expr(); ExpectOp(","); Expr(); ExpectOp(")"); } }
                        else if (Accept("CONSTRAINT")) Name();
                        else if (Accept("DEFAULT")) col.Default = Primary();
                        else if (Accept("PRIMARY")) { Expect("KEY"); Accept("CLUSTERED"); Accept("NONCLUSTERED"); col.PrimaryKey = true; }
                        else if (Accept("UNIQUE")) { Accept("CLUSTERED"); Accept("NONCLUSTERED"); col.Unique = true; }
                        else if (Accept("COLLATE")) Name();
                        else if (Is("CHECK") || Is("REFERENCES") || Is("FOREIGN")) SkipConstraint();
                        else break;
                    }
                    c.Cols.Add(col);
                }
                if (AcceptOp(",")) { if (IsOp(")")) break; continue; }
                break;
            }
            ExpectOp(")");
            SkipWithOn();
            return c;
        }

        void SkipConstraint()
        {
            int d = 0;
            while (!AtEnd)
            {
                if (IsOp("(")) d++;
                else if (IsOp(")")) { if (d == 0) return; d--; }
                else if (IsOp(",") && d == 0) return;
                p++;
            }
        }

        List<string> NameList()
        {
            ExpectOp("("); var l = new List<string>();
            do { l.Add(Name()); if (!Accept("ASC")) Accept("DESC"); } while (AcceptOp(","));
            ExpectOp(")"); return l;
        }

        SqlType TypeName()
        {
            var parts = new List<string> { Name() };
            while (AcceptOp(".")) parts.Add(Name());
            string n = parts[^1];
            if (n.Equals("double", StringComparison.OrdinalIgnoreCase)) Accept("PRECISION");
            if (n.Equals("national", StringComparison.OrdinalIgnoreCase)) { n = "n" + Name(); Accept("VARYING"); }
            int a = 0, b = 0; bool has = false, max = false;
            if (AcceptOp("("))
            {
                has = true;
                if (Accept("MAX")) max = true; else { a = int.Parse(t[p++].Text, CultureInfo.InvariantCulture); if (AcceptOp(",")) b = int.Parse(t[p++].Text, CultureInfo.InvariantCulture); }
                ExpectOp(")");
            }
            var ty = SqlType.Parse(n, a, b, has, max);
            if (ty == null) throw new SqlError(2715, $"Column, parameter, or variable: Cannot find data type {n}.");
            return ty;
        }

        public NamedTable TableName()
        {
            var parts = new List<string>();
            parts.Add(IsOp(".") ? "" : Name());
            while (IsOp("."))
            {
                p++;
                if (IsOp(".")) { parts.Add(""); continue; }
                parts.Add(Name());
            }
            var nt = new NamedTable { Name = parts[^1] };
            if (parts.Count >= 2) nt.Schema = parts[^2];
            if (parts.Count >= 3) nt.Db = parts[^3];
            if (nt.Schema == "") nt.Schema = null;
            if (nt.Db == "") nt.Db = null;
            return nt;
        }

        Stmt Insert()
        {
            p++; Accept("INTO");
            var s = new InsertStmt { Target = TableName() };
            if (Accept("WITH")) { ExpectOp("("); while (!AcceptOp(")")) p++; }
            if (IsOp("(") && !(Peek().Is("SELECT")))
            {
                p++; s.Cols = new List<string>();
                do s.Cols.Add(Name()); while (AcceptOp(","));
                ExpectOp(")");
            }
            if (Is("OUTPUT")) throw new SqlError(102, "OUTPUT clauses are not supported by this server.", 15);
            if (Accept("VALUES"))
            {
                s.Rows = new List<List<Expr>>();
                do { ExpectOp("("); var row = new List<Expr>(); do row.Add(Accept("DEFAULT") ? null : Expr()); while (AcceptOp(",")); ExpectOp(")"); s.Rows.Add(row); } while (AcceptOp(","));
            }
            else if (Accept("DEFAULT")) { Expect("VALUES"); s.DefaultValues = true; }
            else if (Is("EXEC") || Is("EXECUTE")) s.ExecSource = (ExecStmt)Exec();
            else s.Source = SelectFull();
            return s;
        }

        Stmt Update()
        {
            p++; var u = new UpdateStmt();
            if (Accept("TOP")) { ExpectOp("("); u.Top = Expr(); ExpectOp(")"); }
            u.Target = TableName(); TableHints();
            Expect("SET");
            do
            {
                var sc = new SetClause();
                if (Cur.Kind == Tok.Var)
                {
                    sc.Var = t[p++].Text; ExpectOp("=");
                    if (IsName && Peek().IsOp("=")) { sc.Col = (ColRef)ColumnRef(); ExpectOp("="); }   // SET @v = col = expr
                }
                else
                {
                    sc.Col = (ColRef)ColumnRef();
                    if (Cur.Kind == Tok.Op && (Cur.Text == "=" || Cur.Text == "+=" || Cur.Text == "-=" || Cur.Text == "*=" || Cur.Text == "/=")) sc.Op = t[p++].Text; else throw Err();
                }
                sc.E = Accept("DEFAULT") ? new Lit { Value = null, Type = SqlType.NullType } : Expr();
                u.Sets.Add(sc);
            } while (AcceptOp(","));
            if (Accept("FROM")) u.From = FromList();
            if (Accept("WHERE")) u.Where = Condition();
            Option();
            return u;
        }

        Stmt Delete()
        {
            p++; var d = new DeleteStmt();
            if (Accept("TOP")) { ExpectOp("("); d.Top = Expr(); ExpectOp(")"); }
            Accept("FROM");
            d.Target = TableName(); TableHints();
            if (IsName && !Is("WHERE")) d.Target.Alias = Name();
            if (Accept("FROM")) d.From = FromList();
            if (Accept("WHERE")) d.Where = Condition();
            Option();
            return d;
        }

        void Option() { if (Accept("OPTION")) { ExpectOp("("); int d = 1; while (d > 0 && !AtEnd) { if (IsOp("(")) d++; if (IsOp(")")) d--; p++; } } }

        // ---------------- SELECT ----------------

        public SelectStmt SelectFull()
        {
            var s = SelectTerm();
            var cur = s;
            while (Is("UNION") || Is("EXCEPT") || Is("INTERSECT"))
            {
                string op = t[p++].Text.ToUpperInvariant();
                if (Accept("ALL")) op += " ALL";
                cur.SetOp = op; cur.Next = SelectTerm(); cur = cur.Next;
            }
            if (Accept("ORDER"))
            {
                Expect("BY");
                s.OrderBy = OrderList();   // after a UNION chain it orders the whole result
                if (Accept("OFFSET")) { s.Offset = Expr(); if (!Accept("ROWS")) Accept("ROW"); if (Accept("FETCH")) { if (!Accept("NEXT")) Accept("FIRST"); s.Fetch = Expr(); if (!Accept("ROWS")) Accept("ROW"); Expect("ONLY"); } }
            }
            Option();
            if (Is("FOR") && (Peek().Is("XML") || Peek().Is("BROWSE"))) throw new SqlError(102, "FOR XML is not supported by this server.", 15);
            return s;
        }

        SelectStmt SelectTerm()
        {
            if (AcceptOp("(")) { var inner = SelectFull(); ExpectOp(")"); return inner; }
            Expect("SELECT");
            var s = new SelectStmt();
            if (Accept("DISTINCT")) s.Distinct = true; else Accept("ALL");
            if (Accept("TOP"))
            {
                if (AcceptOp("(")) { s.Top = Expr(); ExpectOp(")"); } else s.Top = Primary();
                if (Accept("PERCENT")) s.TopPercent = true;
                if (Accept("WITH")) Expect("TIES");
            }
            do s.Items.Add(SelectItem()); while (AcceptOp(","));
            if (Accept("INTO")) throw new SqlError(102, "SELECT INTO is not supported by this server.", 15);
            if (Accept("FROM")) s.From = FromList();
            if (Accept("WHERE")) s.Where = Condition();
            if (Accept("GROUP")) { Expect("BY"); do s.GroupBy.Add(Expr()); while (AcceptOp(",")); }
            if (Accept("HAVING")) s.Having = Condition();
            return s;
        }

        SelItem SelectItem()
        {
            var it = new SelItem();
            if (Cur.Kind == Tok.Var && Peek().Kind == Tok.Op && (Peek().Text == "=" || Peek().Text == "+=" || Peek().Text == "-="))
            {
                it.AssignVar = t[p++].Text; it.AssignOp = t[p++].Text; it.E = Expr(); return it;
            }
            if (IsOp("*")) { p++; it.E = new StarExpr(); return it; }
            if ((Cur.Kind == Tok.Ident || Cur.Kind == Tok.QuotedIdent) && Peek().IsOp(".") && Peek(2).IsOp("*")) { it.E = new StarExpr { Qualifier = Name() }; p += 2; return it; }
            if ((Cur.Kind == Tok.QuotedIdent || (Cur.Kind == Tok.Ident && !Reserved.Contains(Cur.Text))) && Peek().IsOp("=") ) { it.Alias = Name(); p++; it.E = Expr(); return it; }
            it.E = Expr();
            if (Accept("AS")) it.Alias = Cur.Kind == Tok.Str ? t[p++].Text : Name();
            else if (IsName || Cur.Kind == Tok.Str) it.Alias = t[p++].Text;
            return it;
        }

        List<OrderItem> OrderList()
        {
            var l = new List<OrderItem>();
            do { var o = new OrderItem { E = Expr() }; if (Accept("DESC")) o.Desc = true; else Accept("ASC"); l.Add(o); } while (AcceptOp(","));
            return l;
        }

        List<TableSrc> FromList()
        {
            var l = new List<TableSrc>();
            do l.Add(JoinedTable()); while (AcceptOp(","));
            return l;
        }

        TableSrc JoinedTable()
        {
            var left = TablePrimary();
            while (true)
            {
                string type = null;
                if (Is("JOIN") || Is("INNER")) { Accept("INNER"); Expect("JOIN"); type = "INNER"; }
                else if (Is("LEFT") || Is("RIGHT") || Is("FULL")) { type = t[p++].Text.ToUpperInvariant(); Accept("OUTER"); Expect("JOIN"); }
                else if (Is("CROSS")) { p++; if (Accept("APPLY")) type = "CROSS APPLY"; else { Expect("JOIN"); type = "CROSS"; } }
                else if (Is("OUTER") && Peek().Is("APPLY")) { p += 2; type = "OUTER APPLY"; }
                else break;
                var j = new JoinSrc { L = left, Type = type, R = TablePrimary() };
                if (type == "INNER" || type == "LEFT" || type == "RIGHT" || type == "FULL") { Expect("ON"); j.On = Condition(); }
                left = j;
            }
            return left;
        }

        TableSrc TablePrimary()
        {
            TableSrc ts;
            if (IsOp("("))
            {
                if (Peek().Is("SELECT") || Peek().IsOp("("))
                {
                    p++; var sub = SelectFull(); ExpectOp(")"); ts = new DerivedTable { Sub = sub };
                }
                else if (Peek().Is("VALUES"))
                {
                    p += 2; var vt = new ValuesTable { Rows = new List<List<Expr>>() };
                    do { ExpectOp("("); var row = new List<Expr>(); do row.Add(Expr()); while (AcceptOp(",")); ExpectOp(")"); vt.Rows.Add(row); } while (AcceptOp(","));
                    ExpectOp(")"); ts = vt;
                }
                else { p++; var inner = JoinedTable(); ExpectOp(")"); return inner; }
            }
            else ts = TableName();
            Accept("AS");
            if (IsName) ts.Alias = Name();
            if (ts is ValuesTable v2 && AcceptOp("(")) { v2.Cols = new List<string>(); do v2.Cols.Add(Name()); while (AcceptOp(",")); ExpectOp(")"); }
            else if (ts is DerivedTable && IsOp("(") ) { throw Err(); }
            TableHints();
            return ts;
        }

        void TableHints()
        {
            if (Is("WITH") && Peek().IsOp("(")) { p += 2; while (!AcceptOp(")")) { if (AtEnd) throw Err(); p++; } }
        }

        // ---------------- expressions ----------------

        public Expr Condition() => Expr();

        public Expr Expr() => Or();

        Expr Or()
        {
            var l = And();
            while (Accept("OR")) l = new BinaryExpr { Op = "OR", L = l, R = And() };
            return l;
        }

        Expr And()
        {
            var l = Not();
            while (Accept("AND")) l = new BinaryExpr { Op = "AND", L = l, R = Not() };
            return l;
        }

        Expr Not()
        {
            if (Accept("NOT")) return new UnaryExpr { Op = "NOT", E = Not() };
            return Predicate();
        }

        Expr Predicate()
        {
            if (Accept("EXISTS")) { ExpectOp("("); var sub = SelectFull(); ExpectOp(")"); return new ExistsExpr { Sub = sub }; }
            var l = Additive();
            while (true)
            {
                if (Cur.Kind == Tok.Op && (Cur.Text is "=" or "<>" or "!=" or "<" or ">" or "<=" or ">=" or "!<" or "!>"))
                {
                    string op = t[p++].Text; if (op == "!=") op = "<>"; if (op == "!<") op = ">="; if (op == "!>") op = "<=";
                    l = new BinaryExpr { Op = op, L = l, R = Additive() }; continue;
                }
                bool not = false; int save = p;
                if (Accept("NOT")) not = true;
                if (Accept("LIKE")) { var b = new BinaryExpr { Op = not ? "NOT LIKE" : "LIKE", L = l, R = Additive() }; if (Accept("ESCAPE")) b.Escape = Additive(); l = b; continue; }
                if (Accept("IN"))
                {
                    ExpectOp("("); var ie = new InExpr { E = l, Not = not };
                    if (Is("SELECT")) ie.Sub = SelectFull(); else { ie.List = new List<Expr>(); do ie.List.Add(Expr()); while (AcceptOp(",")); }
                    ExpectOp(")"); l = ie; continue;
                }
                if (Accept("BETWEEN")) { var be = new BetweenExpr { E = l, Not = not, Lo = Additive() }; Expect("AND"); be.Hi = Additive(); l = be; continue; }
                if (!not && Accept("IS")) { bool n2 = Accept("NOT"); Expect("NULL"); l = new IsNullExpr { E = l, Not = n2 }; continue; }
                p = save;
                return l;
            }
        }

        Expr Additive()
        {
            var l = Multiplicative();
            while (Cur.Kind == Tok.Op && (Cur.Text is "+" or "-" or "&" or "|" or "^"))
                l = new BinaryExpr { Op = t[p++].Text, L = l, R = Multiplicative() };
            return l;
        }

        Expr Multiplicative()
        {
            var l = Unary();
            while (Cur.Kind == Tok.Op && (Cur.Text is "*" or "/" or "%"))
                l = new BinaryExpr { Op = t[p++].Text, L = l, R = Unary() };
            return l;
        }

        Expr Unary()
        {
            if (IsOp("-") || IsOp("+") || IsOp("~"))
            {
                string op = t[p++].Text; var e = Unary();
                if (op == "-" && e is Lit lit && lit.Value != null)
                    return new Lit { Type = lit.Type, Value = lit.Value switch { long l => -l, decimal d => -d, double d => -d, _ => lit.Value } };
                return op == "+" ? e : new UnaryExpr { Op = op, E = e };
            }
            var x = Primary();
            if (Accept("COLLATE")) Name();
            return x;
        }

        Expr Primary()
        {
            var c = Cur;
            switch (c.Kind)
            {
                case Tok.Num:
                    p++;
                    if (c.Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase))
                    {
                        string h = c.Text.Substring(2); if (h.Length % 2 == 1) h = "0" + h;
                        return new Lit { Value = Convert.FromHexString(h), Type = new SqlType(TypeKind.VarBinary, Math.Max(1, h.Length / 2)) };
                    }
                    if (c.Text.Contains('e') || c.Text.Contains('E')) return new Lit { Value = double.Parse(c.Text, CultureInfo.InvariantCulture), Type = SqlType.Float };
                    if (!c.Text.Contains('.'))
                    {
                        if (long.TryParse(c.Text, NumberStyles.Integer, CultureInfo.InvariantCulture, out var l))
                            return new Lit { Value = l, Type = l <= int.MaxValue ? SqlType.Int : SqlType.Dec(c.Text.Length, 0) };
                    }
                    {
                        var d = decimal.Parse(c.Text, NumberStyles.Float, CultureInfo.InvariantCulture);
                        int dot = c.Text.IndexOf('.'); int scale = dot < 0 ? 0 : c.Text.Length - dot - 1;
                        int digits = c.Text.Replace(".", "").TrimStart('0').Length;
                        return new Lit { Value = d, Type = SqlType.Dec(Math.Max(digits, scale), scale) };
                    }
                case Tok.Str:
                    p++;
                    return new Lit { Value = c.Text, Type = new SqlType(c.Unicode ? TypeKind.NVarChar : TypeKind.VarChar, Math.Max(1, c.Text.Length)) };
                case Tok.Var:
                    p++; return new VarRef { Name = c.Text };
                case Tok.Op:
                    if (c.Text == "(")
                    {
                        if (Peek().Is("SELECT")) { p++; var sub = SelectFull(); ExpectOp(")"); return new SubqueryExpr { Sub = sub }; }
                        p++; var e = Expr(); ExpectOp(")"); return e;
                    }
                    if (c.Text == "{") throw Err();
                    throw Err();
                case Tok.Ident:
                case Tok.QuotedIdent:
                    if (c.Kind == Tok.Ident)
                    {
                        if (c.Is("NULL")) { p++; return new Lit { Value = null, Type = SqlType.NullType }; }
                        if (c.Is("CASE")) return Case();
                        if (c.Is("CURRENT_TIMESTAMP")) { p++; return new FuncCall { Name = "GETDATE" }; }
                        if (c.Is("CAST") && Peek().IsOp("("))
                        {
                            p += 2; var ce = new CastExpr { E = Expr() }; Expect("AS"); ce.Type = TypeName(); ExpectOp(")"); return ce;
                        }
                        if ((c.Is("CONVERT") || c.Is("TRY_CONVERT")) && Peek().IsOp("("))
                        {
                            p += 2; var ce = new CastExpr { Type = TypeName() }; ExpectOp(","); ce.E = Expr(); if (AcceptOp(",")) ce.Style = Expr(); ExpectOp(")"); return ce;
                        }
                        if (Reserved.Contains(c.Text) && !(Peek().IsOp("(") && (c.Is("LEFT") || c.Is("RIGHT")))) throw Err();
                    }
                    if (Peek().IsOp("(") && c.Kind == Tok.Ident) return Function();
                    return ColumnRef();
            }
            throw Err();
        }

        static readonly HashSet<string> DateFuncs = new(StringComparer.OrdinalIgnoreCase) { "DATEADD", "DATEDIFF", "DATEPART", "DATENAME", "DATEDIFF_BIG" };

        Expr Function()
        {
            var f = new FuncCall { Name = t[p].Text.ToUpperInvariant() }; p += 2;
            if (DateFuncs.Contains(f.Name)) { f.DatePart = Name().ToLowerInvariant(); ExpectOp(","); }
            if (AcceptOp("*")) f.Star = true;
            else if (!IsOp(")"))
            {
                if (Accept("DISTINCT")) f.Distinct = true; else Accept("ALL");
                do f.Args.Add(Expr()); while (AcceptOp(","));
            }
            ExpectOp(")");
            if (Accept("OVER"))
            {
                ExpectOp("("); f.Over = new Over();
                if (Accept("PARTITION")) { Expect("BY"); do f.Over.PartitionBy.Add(Expr()); while (AcceptOp(",")); }
                if (Accept("ORDER")) { Expect("BY"); f.Over.OrderBy = OrderList(); }
                ExpectOp(")");
            }
            return f;
        }

        Expr ColumnRef()
        {
            var parts = new List<string> { Name() };
            while (IsOp(".") && (Peek().Kind == Tok.Ident || Peek().Kind == Tok.QuotedIdent || Peek().IsOp(".")))
            {
                p++;
                if (IsOp(".")) { parts.Add(""); continue; }
                parts.Add(Name());
            }
            return new ColRef { Parts = parts.ToArray() };
        }

        Expr Case()
        {
            p++; var ce = new CaseExpr();
            if (!Is("WHEN")) ce.Operand = Expr();
            while (Accept("WHEN")) { var w = Expr(); Expect("THEN"); ce.Whens.Add((w, Expr())); }
            if (Accept("ELSE")) ce.Else = Expr();
            Expect("END");
            return ce;
        }
    }
}
