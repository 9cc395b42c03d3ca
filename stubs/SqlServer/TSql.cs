// SQL Server stand-in: a small T-SQL tokenizer and statement splitter. A batch becomes a list of
// statements (simple statements, IF/ELSE, BEGIN...END blocks, BEGIN TRY/CATCH); Rewriter.cs turns
// each simple statement into MariaDB SQL and Session.cs runs them.
using System.Text;

namespace SqlServerStandIn;

/// <summary>
/// Lexes a batch into tokens that keep whitespace and comments, then a Parser walks them with a
/// single cursor _i. Peek skips insignificant tokens and semicolons, Statement recognizes IF, BEGIN
/// blocks and BEGIN TRY/CATCH and recurses for their bodies, and Collect gathers every other
/// statement until a top-level keyword in Starts begins a new one that Continues does not claim. A
/// CREATE or ALTER of a procedure, function, trigger or view takes the rest of the batch as one
/// statement. Syntax problems surface as SqlError.
/// </summary>
enum TK { Space, Comment, Word, Ident, Str, NStr, Num, Var, SysVar, Op, LParen, RParen, Comma, Dot, Semi }

sealed class Tok
{
    public TK Kind;
    public string Text;   // as written
    public string Value;  // Ident: the name without quotes; Str/NStr: the content without quotes
    public string Up => Kind == TK.Word ? Text.ToUpperInvariant() : null;
    public bool Significant => Kind != TK.Space && Kind != TK.Comment;
    public bool IsWord(string w) => Kind == TK.Word && Text.Equals(w, StringComparison.OrdinalIgnoreCase);
    public bool IsName => Kind == TK.Word || Kind == TK.Ident;
    public string Name => Kind == TK.Ident ? Value : Text;
    public override string ToString() => Text;
}

static class Lexer
{
    /// <summary>The tokens' text joined as written, trimmed.</summary>
    public static string Text(IEnumerable<Tok> toks) => string.Concat(toks.Select(t => t.Text)).Trim();

    public static List<Tok> Lex(string s)
    {
        var list = new List<Tok>();
        int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i]; int st = i;
            TK kind; string value = null;
            if (char.IsWhiteSpace(c)) { while (i < n && char.IsWhiteSpace(s[i])) i++; kind = TK.Space; }
            else if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; kind = TK.Comment; }
            else if (c == '/' && i + 1 < n && s[i + 1] == '*')
            {
                int depth = 0;
                while (i < n)
                {
                    if (s[i] == '/' && i + 1 < n && s[i + 1] == '*') { depth++; i += 2; }
                    else if (s[i] == '*' && i + 1 < n && s[i + 1] == '/') { depth--; i += 2; if (depth == 0) break; }
                    else i++;
                }
                kind = TK.Comment;
            }
            else if (c == '[') { value = Quoted(s, ref i, ']'); kind = TK.Ident; }
            else if (c == '"') { value = Quoted(s, ref i, '"'); kind = TK.Ident; }
            else if (c == '`') { value = Quoted(s, ref i, '`'); kind = TK.Ident; }
            else if (c == '\'') { value = Quoted(s, ref i, '\''); kind = TK.Str; }
            else if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; value = Quoted(s, ref i, '\''); kind = TK.NStr; }
            else if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
            {
                i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++; kind = TK.Num;
            }
            else if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
            {
                while (i < n && char.IsDigit(s[i])) i++;
                if (i < n && s[i] == '.') { i++; while (i < n && char.IsDigit(s[i])) i++; }
                if (i + 1 < n && (s[i] == 'e' || s[i] == 'E') &&
                    (char.IsDigit(s[i + 1]) || ((s[i + 1] == '+' || s[i + 1] == '-') && i + 2 < n && char.IsDigit(s[i + 2]))))
                {
                    i += 2; while (i < n && char.IsDigit(s[i])) i++;
                }
                kind = TK.Num;
            }
            else if (c == '@')
            {
                bool sys = i + 1 < n && s[i + 1] == '@';
                i += sys ? 2 : 1;
                while (i < n && IsWordChar(s[i])) i++;
                kind = sys ? TK.SysVar : TK.Var;
            }
            else if (char.IsLetter(c) || c == '_' || c == '#')
            {
                while (i < n && IsWordChar(s[i])) i++;
                kind = TK.Word;
            }
            else if (c == '(') { i++; kind = TK.LParen; }
            else if (c == ')') { i++; kind = TK.RParen; }
            else if (c == ',') { i++; kind = TK.Comma; }
            else if (c == '.') { i++; kind = TK.Dot; }
            else if (c == ';') { i++; kind = TK.Semi; }
            else
            {
                i++;
                if (i < n && "<>!=+-*/%&|^".Contains(c) && (s[i] == '=' || (c == '<' && s[i] == '>') || (c == '!' && (s[i] == '<' || s[i] == '>')))) i++;
                kind = TK.Op;
            }
            list.Add(new Tok { Kind = kind, Text = s[st..i], Value = value });
        }
        return list;
    }

    static bool IsWordChar(char c) => char.IsLetterOrDigit(c) || c == '_' || c == '#' || c == '$' || c == '@';

    static string Quoted(string s, ref int i, char close)
    {
        var sb = new StringBuilder();
        i++;
        while (i < s.Length)
        {
            if (s[i] == close)
            {
                if (i + 1 < s.Length && s[i + 1] == close) { sb.Append(close); i += 2; continue; }
                i++; return sb.ToString();
            }
            sb.Append(s[i++]);
        }
        throw new SqlError(105, $"Unclosed quotation mark after the character string '{sb}'.");
    }
}

abstract class Stmt { }
sealed class SimpleStmt : Stmt
{
    public List<Tok> Toks;
    public string First => Toks.FirstOrDefault(t => t.Significant)?.Up ?? "";
    public string Text => Lexer.Text(Toks);
}
sealed class IfStmt : Stmt { public List<Tok> Cond; public Stmt Then, Else; }
sealed class BlockStmt : Stmt { public List<Stmt> Body = new(); }
sealed class TryStmt : Stmt { public BlockStmt Try, Catch; }

/// <summary>Splits a T-SQL batch into statements. T-SQL needs no semicolons: a statement ends where
/// a keyword at paren depth 0 starts the next one, unless that keyword continues the current one
/// (INSERT ... SELECT, UPDATE ... SET, ON DELETE, UNION SELECT, ALTER TABLE ... DROP, ...).</summary>
sealed class Parser
{
    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase)
    {
        "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "BEGIN", "EXEC", "EXECUTE", "PRINT", "RETURN",
        "RAISERROR", "THROW", "USE", "BACKUP", "RESTORE", "TRUNCATE", "DROP", "CREATE", "ALTER", "COMMIT", "ROLLBACK",
        "SAVE", "GRANT", "DENY", "REVOKE", "WHILE", "MERGE", "ELSE", "END",
    };

    readonly List<Tok> _t;
    int _i;

    Parser(List<Tok> t) { _t = t; }

    public static List<Stmt> Parse(string sql)
    {
        var p = new Parser(Lexer.Lex(sql));
        var list = new List<Stmt>();
        while (true)
        {
            var s = p.Statement();
            if (s == null)
            {
                if (p.Peek() == null) break;
                throw new SqlError(156, $"Incorrect syntax near the keyword '{p.Peek().Text}'.");
            }
            list.Add(s);
        }
        return list;
    }

    Tok Peek()
    {
        while (_i < _t.Count && (!_t[_i].Significant || _t[_i].Kind == TK.Semi)) _i++;
        return _i < _t.Count ? _t[_i] : null;
    }

    Stmt Statement()
    {
        var t = Peek();
        if (t == null || t.IsWord("ELSE") || t.IsWord("END")) return null;
        if (t.IsWord("IF"))
        {
            _i++;
            var cond = Collect(condition: true);
            var s = new IfStmt { Cond = cond, Then = Statement() };
            if (Peek()?.IsWord("ELSE") == true) { _i++; s.Else = Statement(); }
            return s;
        }
        if (t.IsWord("BEGIN"))
        {
            var next = NextSignificant(_i + 1);
            if (next != null && (next.IsWord("TRAN") || next.IsWord("TRANSACTION") || next.IsWord("DISTRIBUTED")))
                return new SimpleStmt { Toks = Collect(condition: false) };
            _i++;
            if (next != null && next.IsWord("TRY"))
            {
                _i = _t.IndexOf(next) + 1;
                var tr = new TryStmt { Try = Block("TRY") };
                // A BEGIN TRY block with no BEGIN CATCH after it is kept here with a null Catch,
                // while SQL Server rejects a TRY block that is not followed by a CATCH block.
                if (Peek()?.IsWord("BEGIN") == true && NextSignificant(_i + 1)?.IsWord("CATCH") == true)
                {
                    _i = _t.IndexOf(NextSignificant(_i + 1)) + 1;
                    tr.Catch = Block("CATCH");
                }
                return tr;
            }
            return Block(null);
        }
        return new SimpleStmt { Toks = Collect(condition: false) };
    }

    BlockStmt Block(string endWord)
    {
        var b = new BlockStmt();
        while (true)
        {
            var s = Statement();
            if (s == null) break;
            b.Body.Add(s);
        }
        // A block missing its END is accepted here, and a plain END also closes a TRY or CATCH
        // block. SQL Server reports a syntax error in both cases.
        if (Peek()?.IsWord("END") == true)
        {
            _i++;
            if (endWord != null && Peek()?.IsWord(endWord) == true) _i++;
        }
        return b;
    }

    Tok NextSignificant(int from)
    {
        for (int k = from; k < _t.Count; k++) if (_t[k].Significant) return _t[k];
        return null;
    }

    /// <summary>Collects the tokens of one simple statement (or an IF condition) from _i.</summary>
    List<Tok> Collect(bool condition)
    {
        var toks = new List<Tok>();
        int depth = 0, caseDepth = 0;
        Tok prev = null;
        string first = null, second = null;
        bool setSeen = false, rowSourceSeen = false, dmlSeen = false, wholeBatch = false;
        for (; _i < _t.Count; _i++)
        {
            var t = _t[_i];
            if (!t.Significant) { toks.Add(t); continue; }
            if (t.Kind == TK.LParen) depth++;
            else if (t.Kind == TK.RParen) depth--;
            else if (depth == 0 && !wholeBatch)
            {
                if (t.Kind == TK.Semi) break;
                if (t.Kind == TK.Word)
                {
                    string w = t.Up;
                    if (w == "CASE") caseDepth++;
                    else if (w == "END" && caseDepth > 0) { caseDepth--; goto add; }
                    if (prev != null && Starts.Contains(w) && caseDepth == 0 && !Continues(w, prev, NextSignificant(_i + 1), first, setSeen, rowSourceSeen, dmlSeen))
                        break;
                    if (w == "ELSE" && caseDepth > 0) goto add;
                    if (first == null) first = w;
                    else if (second == null) second = w;
                    if (first is "CREATE" or "ALTER" && second is "PROCEDURE" or "PROC" or "FUNCTION" or "TRIGGER" or "VIEW") wholeBatch = true;
                    if (w == "SET" && first == "UPDATE") setSeen = true;
                    if (prev != null && w is "SELECT" or "VALUES" or "EXEC" or "EXECUTE") rowSourceSeen = true;
                    if (prev != null && w is "SELECT" or "INSERT" or "UPDATE" or "DELETE" or "MERGE") dmlSeen = true;
                }
            }
        add:
            toks.Add(t);
            prev = t;
        }
        if (condition && toks.Count == 0) throw new SqlError(156, "Incorrect syntax near the keyword 'IF'.");
        return toks;
    }

    static bool Continues(string w, Tok prev, Tok next, string first, bool setSeen, bool rowSourceSeen, bool dmlSeen)
    {
        if (w is "ELSE" or "END") return false;
        if (prev.Kind == TK.Comma) return true;             // GRANT SELECT, INSERT / FOR INSERT, UPDATE
        string p = prev.Up;
        if (p is "ON" or "FOR" or "OF" or "AFTER" && w is "INSERT" or "UPDATE" or "DELETE" or "SELECT")
            return true;                                     // ON DELETE CASCADE, FOR UPDATE, INSTEAD OF INSERT
        switch (w)
        {
            case "SELECT":
                return p is "UNION" or "ALL" or "EXCEPT" or "INTERSECT" || (first == "INSERT" && !rowSourceSeen) || (first == "WITH" && !dmlSeen);
            case "SET":
                return (first == "UPDATE" && !setSeen) || first == "ALTER" || p is "DELETE" or "UPDATE";
            case "INSERT": case "UPDATE": case "DELETE": case "MERGE":
                return first == "WITH" && !dmlSeen;
            case "EXEC": case "EXECUTE":
                return (first == "INSERT" && !rowSourceSeen) || first is "GRANT" or "DENY" or "REVOKE";
            case "DROP": // ALTER TABLE t DROP [COLUMN|CONSTRAINT] x, but not a DROP TABLE after it
                return first == "ALTER" && !(next?.Up is "TABLE" or "VIEW" or "PROCEDURE" or "PROC" or "FUNCTION" or "INDEX" or "TRIGGER" or "DATABASE" or "SCHEMA" or "TYPE");
            case "ALTER": // ALTER TABLE t ALTER COLUMN c ...
                return first == "ALTER" && next?.Up == "COLUMN";
            case "IF":
                return p is "TABLE" or "DROP" or "VIEW" or "PROCEDURE" or "PROC" or "FUNCTION" or "INDEX" or "DATABASE" or "SCHEMA" or "TRIGGER" or "COLUMN" or "CONSTRAINT";
            default:
                return false;
        }
    }
}

/// <summary>An error that goes back to the client as an ERROR token (a SqlException there).</summary>
sealed class SqlError : Exception
{
    public readonly int Number;
    public readonly byte Class;
    public SqlError(int number, string message, byte cls = 16) : base(message) { Number = number; Class = cls; }
}
