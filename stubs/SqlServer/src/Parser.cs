// Stand-in for Microsoft SQL Server: a parser for the T-SQL that reaches it — what the project's SqlClient and LINQ to SQL
// calls send (SELECT with TOP, inner joins, derived tables, IN, ORDER BY; INSERT … VALUES; UPDATE, also … FROM; DELETE; USE;
// EXEC sp_executesql; IF/ELSE), and the shipped .sql files (CREATE TABLE, CREATE PROCEDURE with DECLARE, SET, SELECT @v =,
// IF, BEGIN … END, RETURN; INSERT seed rows).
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
            if (Cur.Kind != Tok.Ident) throw Err();
            switch (Cur.Text.ToUpperInvariant())
            {
                case "SELECT": return SelectFull();
                case "INSERT": return Insert();
                case "UPDATE": return Update();
                case "DELETE": return Delete();
                case "DECLARE": return Declare();
                case "SET":
                    {
                        // Only SET @variable = expression parses. SQL Server's SET NOCOUNT ON and
                        // other session options, and SET @v += 1, fail here with error 102.
                        p++; if (Cur.Kind != Tok.Var) throw Err();
                        var s = new SetVarStmt { Name = t[p++].Text }; ExpectOp("=");
                        s.E = Expr(); return s;
                    }
                case "IF":
                    {
                        p++; var s = new IfStmt { Cond = Condition() };
                        s.Then = Statement();
                        if (Accept("ELSE")) s.Else = Statement();
                        return s;
                    }
                case "BEGIN":
                    {
                        // BEGIN always opens a block here, so BEGIN TRAN, which SQL Server takes
                        // as the start of a transaction, fails with error 102 at TRAN.
                        p++; var b = new BlockStmt();
                        while (!Is("END")) { if (AtEnd) throw Err(); while (AcceptOp(";")) { } if (Is("END")) break; b.Body.Add(Statement()); }
                        p++; return b;
                    }
                case "RETURN":
                    {
                        p++; var r = new ReturnStmt();
                        if (!AtEnd && !IsOp(";") && !(Cur.Kind == Tok.Ident && Reserved.Contains(Cur.Text) && !Is("NULL"))) r.E = Expr();
                        return r;
                    }
                case "EXEC": case "EXECUTE": return Exec();
                case "USE": p++; return new UseStmt { Db = Name() };
                case "CREATE": return Create();
            }
            throw Err();
        }

        Stmt Declare()
        {
            // DECLARE @x AS int, which is valid in SQL Server, reads AS as the type name instead
            // of skipping it. An initializer, as in DECLARE @x int = 1, fails at the = when the
            // next statement is parsed.
            p++; var d = new DeclareStmt();
            do
            {
                if (Cur.Kind != Tok.Var) throw Err();
                string n = t[p++].Text;
                d.Vars.Add((n, TypeName()));
            } while (AcceptOp(","));
            return d;
        }

        Stmt Exec()
        {
            p++; var e = new ExecStmt { Proc = TableName() };
            do
            {
                var a = new ExecArg();
                // An argument marked OUTPUT, which SQL Server accepts, leaves OUTPUT unparsed, and
                // the batch then fails with error 102.
                if (Cur.Kind == Tok.Var && Peek().IsOp("=")) { a.Name = t[p].Text; p += 2; }
                a.E = Expr();
                e.Args.Add(a);
            } while (AcceptOp(","));
            return e;
        }

        Stmt Create()
        {
            p++;
            if (Accept("TABLE")) return CreateTable();
            // Only the word PROCEDURE parses, not SQL Server's PROC. Parameters in parentheses, or
            // with defaults such as @p int = 0, end the list, so the expected AS is not found.
            Expect("PROCEDURE");
            var pr = new CreateProcStmt { Name = TableName() };
            while (Cur.Kind == Tok.Var)
            {
                var pp = new ProcParam { Name = t[p++].Text, Type = TypeName() };
                pp.Output = Accept("OUTPUT");
                pr.Params.Add(pp);
                if (!AcceptOp(",")) break;
            }
            Expect("AS");
            int start = Cur.Pos;
            while (!AtEnd) { while (AcceptOp(";")) { } if (AtEnd) break; Statement(); }   // checks the body parses
            pr.Body = src.Substring(start);
            return pr;
        }

        Stmt CreateTable()
        {
            var c = new CreateTableStmt { Name = TableName() };
            ExpectOp("(");
            do
            {
                if (Accept("PRIMARY"))
                {
                    Expect("KEY"); ExpectOp("("); c.PrimaryKey = new List<string>();
                    do c.PrimaryKey.Add(Name()); while (AcceptOp(","));
                    ExpectOp(")");
                }
                else
                {
                    var col = new ColDef { Name = Name() };
                    col.Type = TypeName();
                    // Unlike SQL Server, this rejects IDENTITY(1,1), an explicit NULL, a column
                    // PRIMARY KEY and a named CONSTRAINT. DEFAULT reads one primary term, so
                    // DEFAULT -1 fails while DEFAULT (-1) parses.
                    while (true)
                    {
                        if (Accept("NOT")) { Expect("NULL"); col.Nullable = false; }
                        else if (Accept("IDENTITY")) col.Identity = true;
                        else if (Accept("DEFAULT")) col.Default = Primary();
                        else break;
                    }
                    c.Cols.Add(col);
                }
            } while (AcceptOp(","));
            ExpectOp(")");
            return c;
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
            if (AcceptOp("("))
            {
                s.Cols = new List<string>();
                do s.Cols.Add(Name()); while (AcceptOp(","));
                ExpectOp(")");
            }
            // Only VALUES rows parse. SQL Server's INSERT … SELECT, INSERT … EXEC and DEFAULT
            // VALUES fail here.
            Expect("VALUES");
            do { ExpectOp("("); var row = new List<Expr>(); do row.Add(Expr()); while (AcceptOp(",")); ExpectOp(")"); s.Rows.Add(row); } while (AcceptOp(","));
            return s;
        }

        Stmt Update()
        {
            p++; var u = new UpdateStmt { Target = TableName() };
            Expect("SET");
            do
            {
                var sc = new SetClause { Col = (ColRef)ColumnRef() };
                ExpectOp("="); sc.E = Expr();
                u.Sets.Add(sc);
            } while (AcceptOp(","));
            if (Accept("FROM")) u.From = FromList();
            if (Accept("WHERE")) u.Where = Condition();
            return u;
        }

        Stmt Delete()
        {
            p++; Accept("FROM");
            var d = new DeleteStmt { Target = TableName() };
            if (Accept("WHERE")) d.Where = Condition();
            return d;
        }

        // ---------------- SELECT ----------------

        public SelectStmt SelectFull()
        {
            Expect("SELECT");
            var s = new SelectStmt();
            if (Accept("TOP"))
            {
                if (AcceptOp("(")) { s.Top = Expr(); ExpectOp(")"); } else s.Top = Primary();
            }
            // SELECT DISTINCT fails with error 102, since DISTINCT is reserved and no branch reads
            // it.
            do s.Items.Add(SelectItem()); while (AcceptOp(","));
            if (Accept("FROM")) s.From = FromList();
            if (Accept("WHERE")) s.Where = Condition();
            // No ASC or DESC is read after an ORDER BY expression. Either one, though valid in SQL
            // Server, is left over and fails as the start of the next statement.
            if (Accept("ORDER")) { Expect("BY"); do s.OrderBy.Add(Expr()); while (AcceptOp(",")); }
            return s;
        }

        SelItem SelectItem()
        {
            var it = new SelItem();
            if (Cur.Kind == Tok.Var && Peek().IsOp("="))
            {
                it.AssignVar = t[p].Text; p += 2; it.E = Expr(); return it;
            }
            if (AcceptOp("*")) { it.E = new StarExpr(); return it; }
            it.E = Expr();
            // A column alias needs AS here. SELECT a b fails, and SELECT b = a parses as a
            // comparison rather than as an alias, as it would in SQL Server.
            if (Accept("AS")) it.Alias = Name();
            return it;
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
            // LEFT, RIGHT, FULL and CROSS joins and APPLY, all of which SQL Server has, are not
            // read here. They end the FROM list and then fail with error 102.
            while (Is("JOIN") || Is("INNER"))
            {
                Accept("INNER"); Expect("JOIN");
                var j = new JoinSrc { L = left, R = TablePrimary() };
                Expect("ON"); j.On = Condition();
                left = j;
            }
            return left;
        }

        TableSrc TablePrimary()
        {
            TableSrc ts;
            if (AcceptOp("("))
            {
                if (!Is("SELECT")) { var inner = JoinedTable(); ExpectOp(")"); return inner; }
                ts = new DerivedTable { Sub = SelectFull() }; ExpectOp(")");
            }
            else ts = TableName();
            Accept("AS");
            if (IsName) ts.Alias = Name();
            return ts;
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
            var l = Additive();
            while (true)
            {
                // SQL Server's !=, LIKE, BETWEEN and EXISTS are not handled. ! and = lex as two
                // operators, and the others end the predicate or fail with error 102. IN takes no
                // subquery either.
                if (Cur.Kind == Tok.Op && (Cur.Text is "=" or "<>" or "<" or ">" or "<=" or ">="))
                {
                    l = new BinaryExpr { Op = t[p++].Text, L = l, R = Additive() }; continue;
                }
                bool not = false; int save = p;
                if (Accept("NOT")) not = true;
                if (Accept("IN"))
                {
                    ExpectOp("("); var ie = new InExpr { E = l, Not = not, List = new List<Expr>() };
                    do ie.List.Add(Expr()); while (AcceptOp(","));
                    ExpectOp(")"); l = ie; continue;
                }
                if (!not && Accept("IS")) { bool n2 = Accept("NOT"); Expect("NULL"); l = new IsNullExpr { E = l, Not = n2 }; continue; }
                p = save;
                return l;
            }
        }

        Expr Additive()
        {
            var l = Multiplicative();
            while (Cur.Kind == Tok.Op && (Cur.Text is "+" or "-"))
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
            if (IsOp("-") || IsOp("+"))
            {
                string op = t[p++].Text; var e = Unary();
                if (op == "-" && e is Lit lit && lit.Value != null)
                    return new Lit { Type = lit.Type, Value = lit.Value switch { long l => -l, decimal d => -d, double d => -d, _ => lit.Value } };
                return op == "+" ? e : new UnaryExpr { Op = op, E = e };
            }
            return Primary();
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
                    throw Err();
                case Tok.Ident:
                case Tok.QuotedIdent:
                    if (c.Kind == Tok.Ident)
                    {
                        if (c.Is("NULL")) { p++; return new Lit { Value = null, Type = SqlType.NullType }; }
                        // Only CONVERT has its own syntax. CAST(x AS type) is read as a function
                        // call and fails at AS, and CASE, being reserved, fails too, though SQL
                        // Server has both.
                        if (c.Is("CONVERT") && Peek().IsOp("("))
                        {
                            p += 2; var ce = new CastExpr { Type = TypeName() }; ExpectOp(","); ce.E = Expr(); if (AcceptOp(",")) ce.Style = Expr(); ExpectOp(")"); return ce;
                        }
                        if (Reserved.Contains(c.Text)) throw Err();
                    }
                    if (Peek().IsOp("(") && c.Kind == Tok.Ident) return Function();
                    return ColumnRef();
            }
            throw Err();
        }

        Expr Function()
        {
            var f = new FuncCall { Name = t[p].Text.ToUpperInvariant() }; p += 2;
            if (AcceptOp("*")) f.Star = true;
            else if (!IsOp(")")) { do f.Args.Add(Expr()); while (AcceptOp(",")); }
            ExpectOp(")");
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
    }
}
