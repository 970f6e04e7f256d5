// Stand-in for Microsoft SQL Server: T-SQL tokens.
using System;
using System.Collections.Generic;
using System.Text;

namespace SqlServerStandIn
{
    enum Tok { Ident, QuotedIdent, Var, Str, Num, Op, End }

    sealed class Token
    {
        public Tok Kind;
        public string Text;      // identifier name (unquoted), string value, number text, operator
        public bool Unicode;     // N'…'
        public int Pos, Line;
        public bool Is(string kw) => Kind == Tok.Ident && string.Equals(Text, kw, StringComparison.OrdinalIgnoreCase);
        public bool IsOp(string op) => Kind == Tok.Op && Text == op;
        public override string ToString() => Kind == Tok.End ? "end of batch" : Text;
    }

    static class Lexer
    {
        public static List<Token> Lex(string sql)
        {
            var list = new List<Token>();
            int i = 0, n = sql.Length, line = 1;
            while (true)
            {
                while (i < n)
                {
                    char c = sql[i];
                    if (c == '\n') { line++; i++; }
                    else if (char.IsWhiteSpace(c)) i++;
                    else if (c == '-' && i + 1 < n && sql[i + 1] == '-') { while (i < n && sql[i] != '\n') i++; }
                    else if (c == '/' && i + 1 < n && sql[i + 1] == '*')
                    {
                        int depth = 1; i += 2;
                        while (i < n && depth > 0)
                        {
                            if (sql[i] == '\n') line++;
                            if (sql[i] == '/' && i + 1 < n && sql[i + 1] == '*') { depth++; i += 2; }
                            else if (sql[i] == '*' && i + 1 < n && sql[i + 1] == '/') { depth--; i += 2; }
                            else i++;
                        }
                    }
                    else break;
                }
                if (i >= n) { list.Add(new Token { Kind = Tok.End, Text = "", Pos = n, Line = line }); return list; }
                int start = i; char ch = sql[i];
                var t = new Token { Pos = start, Line = line };
                if ((ch == 'N' || ch == 'n') && i + 1 < n && sql[i + 1] == '\'') { t.Unicode = true; i++; ch = '\''; }
                if (ch == '\'')
                {
                    var sb = new StringBuilder(); i++;
                    while (true)
                    {
                        if (i >= n) throw new SqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.");
                        if (sql[i] == '\'') { if (i + 1 < n && sql[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; }
                        if (sql[i] == '\n') line++;
                        sb.Append(sql[i++]);
                    }
                    t.Kind = Tok.Str; t.Text = sb.ToString();
                }
                else if (ch == '[' || ch == '"')
                {
                    char close = ch == '[' ? ']' : '"'; var sb = new StringBuilder(); i++;
                    while (true)
                    {
                        if (i >= n) throw new SqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.");
                        if (sql[i] == close) { if (i + 1 < n && sql[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                        sb.Append(sql[i++]);
                    }
                    t.Kind = Tok.QuotedIdent; t.Text = sb.ToString();
                }
                else if (ch == '@')
                {
                    i++; if (i < n && sql[i] == '@') i++;
                    while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '#' || sql[i] == '$' || sql[i] == '@')) i++;
                    t.Kind = Tok.Var; t.Text = sql.Substring(start, i - start);
                }
                else if (char.IsDigit(ch) || (ch == '.' && i + 1 < n && char.IsDigit(sql[i + 1])))
                {
                    if (ch == '0' && i + 1 < n && (sql[i + 1] == 'x' || sql[i + 1] == 'X'))
                    {
                        i += 2; while (i < n && Uri.IsHexDigit(sql[i])) i++;
                    }
                    else
                    {
                        while (i < n && (char.IsDigit(sql[i]) || sql[i] == '.')) i++;
                        if (i < n && (sql[i] == 'e' || sql[i] == 'E') && i + 1 < n && (char.IsDigit(sql[i + 1]) || sql[i + 1] == '-' || sql[i + 1] == '+'))
                        { i += 2; while (i < n && char.IsDigit(sql[i])) i++; }
                    }
                    t.Kind = Tok.Num; t.Text = sql.Substring(start, i - start);
                }
                else if (char.IsLetter(ch) || ch == '_' || ch == '#')
                {
                    while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '#' || sql[i] == '$' || sql[i] == '@')) i++;
                    t.Kind = Tok.Ident; t.Text = sql.Substring(start, i - start);
                }
                else
                {
                    // Only <=, >= and <> are read as two-character operators. SQL Server's !=, !<,
                    // !> and compound assignments such as += come out here as two single-character
                    // tokens.
                    string two = i + 1 < n ? sql.Substring(i, 2) : "";
                    if (two == "<=" || two == ">=" || two == "<>")
                    { t.Text = two; i += 2; }
                    else { t.Text = ch.ToString(); i++; }
                    t.Kind = Tok.Op;
                }
                list.Add(t);
            }
        }

        /// <summary>Splits a script at lines that hold only GO.</summary>
        public static List<string> SplitGo(string script)
        {
            var batches = new List<string>(); var sb = new StringBuilder();
            foreach (var raw in script.Replace("\r\n", "\n").Split('\n'))
            {
                // A line must hold GO alone. sqlcmd and SSMS, which split scripts at GO, also take
                // a repeat count such as GO 5, but here that line stays in the batch text.
                if (raw.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase)) { batches.Add(sb.ToString()); sb.Clear(); }
                else sb.Append(raw).Append('\n');
            }
            if (sb.ToString().Trim().Length > 0) batches.Add(sb.ToString());
            return batches;
        }
    }

    /// <summary>An error as SQL Server reports it (number, class, message).</summary>
    sealed class SqlError : Exception
    {
        public int Number; public byte Class; public byte State = 1; public int LineNo = 1;
        public SqlError(int number, string message, byte cls = 16) : base(message) { Number = number; Class = cls; }
    }
}
