// Stand-in for Microsoft SQL Server: the parsed form of the T-SQL it accepts.
using System.Collections.Generic;

namespace SqlServerStandIn
{
    abstract class Expr { }
    sealed class Lit : Expr { public object Value; public SqlType Type; }
    sealed class VarRef : Expr { public string Name; }
    sealed class ColRef : Expr { public string[] Parts; public string Name => Parts[^1]; }
    sealed class StarExpr : Expr { public string Qualifier; }
    sealed class FuncCall : Expr { public string Name; public List<Expr> Args = new(); public bool Distinct, Star; public string DatePart; public Over Over; }
    sealed class Over { public List<Expr> PartitionBy = new(); public List<OrderItem> OrderBy = new(); }
    sealed class CastExpr : Expr { public Expr E; public SqlType Type; public Expr Style; }
    sealed class UnaryExpr : Expr { public string Op; public Expr E; }
    sealed class BinaryExpr : Expr { public string Op; public Expr L, R, Escape; }
    sealed class IsNullExpr : Expr { public Expr E; public bool Not; }
    sealed class InExpr : Expr { public Expr E; public List<Expr> List; public SelectStmt Sub; public bool Not; }
    sealed class BetweenExpr : Expr { public Expr E, Lo, Hi; public bool Not; }
    sealed class ExistsExpr : Expr { public SelectStmt Sub; }
    sealed class SubqueryExpr : Expr { public SelectStmt Sub; }
    sealed class CaseExpr : Expr { public Expr Operand; public List<(Expr When, Expr Then)> Whens = new(); public Expr Else; }

    sealed class OrderItem { public Expr E; public bool Desc; }
    sealed class SelItem { public Expr E; public string Alias; public string AssignVar; public string AssignOp; }

    abstract class TableSrc { public string Alias; }
    sealed class NamedTable : TableSrc { public string Db, Schema, Name; }
    sealed class DerivedTable : TableSrc { public SelectStmt Sub; }
    sealed class ValuesTable : TableSrc { public List<List<Expr>> Rows; public List<string> Cols; }
    sealed class JoinSrc : TableSrc { public TableSrc L, R; public string Type; public Expr On; }

    abstract class Stmt { public int Line = 1; public string Text; }
    sealed class SelectStmt : Stmt
    {
        public Expr Top; public bool TopPercent, Distinct;
        public List<SelItem> Items = new(); public List<TableSrc> From = new();
        public Expr Where, Having; public List<Expr> GroupBy = new(); public List<OrderItem> OrderBy = new();
        public string SetOp; public SelectStmt Next;   // UNION [ALL] / EXCEPT / INTERSECT chain
        public Expr Offset, Fetch;
    }
    sealed class InsertStmt : Stmt { public NamedTable Target; public List<string> Cols; public List<List<Expr>> Rows; public SelectStmt Source; public ExecStmt ExecSource; public bool DefaultValues; }
    sealed class SetClause { public ColRef Col; public string Var; public Expr E; public string Op = "="; }
    sealed class UpdateStmt : Stmt { public NamedTable Target; public List<SetClause> Sets = new(); public List<TableSrc> From = new(); public Expr Where, Top; }
    sealed class DeleteStmt : Stmt { public NamedTable Target; public List<TableSrc> From = new(); public Expr Where, Top; }
    sealed class DeclareStmt : Stmt { public List<(string Name, SqlType Type, Expr Init)> Vars = new(); }
    sealed class SetVarStmt : Stmt { public string Name, Op; public Expr E; }
    sealed class NoopStmt : Stmt { }
    sealed class SetOptionStmt : Stmt { public string Name, Value; }
    sealed class IfStmt : Stmt { public Expr Cond; public Stmt Then, Else; }
    sealed class WhileStmt : Stmt { public Expr Cond; public Stmt Body; }
    sealed class BreakStmt : Stmt { public bool Continue; }
    sealed class BlockStmt : Stmt { public List<Stmt> Body = new(); }
    sealed class ReturnStmt : Stmt { public Expr E; }
    sealed class ExecArg { public string Name; public Expr E; public bool Output, Default; }
    sealed class ExecStmt : Stmt { public string ReturnVar; public NamedTable Proc; public List<ExecArg> Args = new(); public Expr Dynamic; }
    sealed class UseStmt : Stmt { public string Db; }
    sealed class TranStmt : Stmt { public string Kind; }
    sealed class PrintStmt : Stmt { public Expr E; }
    sealed class RaiserrorStmt : Stmt { public Expr Msg, Severity, State; }
    sealed class ColDef { public string Name; public SqlType Type; public bool Nullable = true, Identity, PrimaryKey, Unique; public Expr Default; }
    sealed class CreateTableStmt : Stmt { public NamedTable Name; public List<ColDef> Cols = new(); public List<string> PrimaryKey; public List<List<string>> Uniques = new(); }
    sealed class CreateViewStmt : Stmt { public NamedTable Name; public string Body; public SelectStmt Select; }
    sealed class ProcParam { public string Name; public SqlType Type; public Expr Default; public bool Output; }
    sealed class CreateProcStmt : Stmt { public NamedTable Name; public List<ProcParam> Params = new(); public string Body; }
    sealed class CreateDbStmt : Stmt { public string Name; }
    sealed class CreateIndexStmt : Stmt { public bool Unique; public string Name; public NamedTable Table; public List<string> Cols = new(); }
    sealed class DropStmt : Stmt { public string Kind; public NamedTable Name; public bool IfExists; }
    sealed class TruncateStmt : Stmt { public NamedTable Table; }
}
