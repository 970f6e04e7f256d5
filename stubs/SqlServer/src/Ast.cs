// Stand-in for Microsoft SQL Server: the parsed form of the T-SQL it accepts.
using System.Collections.Generic;

namespace SqlServerStandIn
{
    abstract class Expr { }
    sealed class Lit : Expr { public object Value; public SqlType Type; }
    sealed class VarRef : Expr { public string Name; }
    sealed class ColRef : Expr { public string[] Parts; public string Name => Parts[^1]; }
    sealed class StarExpr : Expr { }
    sealed class FuncCall : Expr { public string Name; public List<Expr> Args = new(); public bool Star; }
    sealed class CastExpr : Expr { public Expr E; public SqlType Type; public Expr Style; }
    sealed class UnaryExpr : Expr { public string Op; public Expr E; }
    sealed class BinaryExpr : Expr { public string Op; public Expr L, R; }
    sealed class IsNullExpr : Expr { public Expr E; public bool Not; }
    sealed class InExpr : Expr { public Expr E; public List<Expr> List; public bool Not; }
    sealed class SubqueryExpr : Expr { public SelectStmt Sub; }

    sealed class SelItem { public Expr E; public string Alias; public string AssignVar; }

    abstract class TableSrc { public string Alias; }
    sealed class NamedTable : TableSrc { public string Db, Schema, Name; }
    sealed class DerivedTable : TableSrc { public SelectStmt Sub; }
    sealed class JoinSrc : TableSrc { public TableSrc L, R; public Expr On; }

    abstract class Stmt { public int Line = 1; public string Text; }
    /// <summary>
    /// A SELECT here has no place for DISTINCT, GROUP BY, HAVING or UNION, all of which SQL
    /// Server's SELECT has, and OrderBy keeps bare expressions with no ASC or DESC direction.
    /// </summary>
    sealed class SelectStmt : Stmt
    {
        public Expr Top;
        public List<SelItem> Items = new(); public List<TableSrc> From = new();
        public Expr Where; public List<Expr> OrderBy = new();
    }
    sealed class InsertStmt : Stmt { public NamedTable Target; public List<string> Cols; public List<List<Expr>> Rows = new(); }
    sealed class SetClause { public ColRef Col; public Expr E; }
    sealed class UpdateStmt : Stmt { public NamedTable Target; public List<SetClause> Sets = new(); public List<TableSrc> From = new(); public Expr Where; }
    sealed class DeleteStmt : Stmt { public NamedTable Target; public Expr Where; }
    sealed class DeclareStmt : Stmt { public List<(string Name, SqlType Type)> Vars = new(); }
    sealed class SetVarStmt : Stmt { public string Name; public Expr E; }
    sealed class IfStmt : Stmt { public Expr Cond; public Stmt Then, Else; }
    sealed class BlockStmt : Stmt { public List<Stmt> Body = new(); }
    sealed class ReturnStmt : Stmt { public Expr E; }
    sealed class ExecArg { public string Name; public Expr E; }
    sealed class ExecStmt : Stmt { public NamedTable Proc; public List<ExecArg> Args = new(); }
    sealed class UseStmt : Stmt { public string Db; }
    sealed class ColDef { public string Name; public SqlType Type; public bool Nullable = true, Identity; public Expr Default; }
    sealed class CreateTableStmt : Stmt { public NamedTable Name; public List<ColDef> Cols = new(); public List<string> PrimaryKey; }
    sealed class ProcParam { public string Name; public SqlType Type; public bool Output; }
    sealed class CreateProcStmt : Stmt { public NamedTable Name; public List<ProcParam> Params = new(); public string Body; }
}
