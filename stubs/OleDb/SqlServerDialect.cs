// Part of the OleDb stand-in: turns the SQL Server forms that the suite's SQL uses into MariaDB's before a
// command runs. String literals are left as they are.
using System.Collections.Generic;
using System.Text.RegularExpressions;

internal static class SqlServerDialect {
    private const RegexOptions Options = RegexOptions.IgnoreCase | RegexOptions.CultureInvariant;
    private const string Call = @"[A-Za-z_][\w.]*\s*\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\)";
    private const string Operand = @"(?:" + Call + @"|\u0001\d+\u0001|\?|(?>[A-Za-z_][\w.]*)(?!\s*\())";
    private static readonly Regex Literal = new Regex(@"N?'(?:[^']|'')*'", Options);
    private static readonly Regex Concatenation = new Regex(Operand + @"(?:\s*\+\s*" + Operand + ")+", Options);
    private static readonly Regex TopLevelPlus = new Regex(@"\s*\+\s*(?=(?:[^()]|\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\))*$)", Options);
    private static readonly Regex TopLevelComma = new Regex(@"\s*,\s*(?=(?:[^()]|\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\))*$)", Options);
    private static readonly Regex Top = new Regex(@"^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s*\(?\s*(\d+)\s*\)?\s+", Options);

    internal static string ToMariaDb(string sql) {
        if (string.IsNullOrEmpty(sql))
            return sql;
        var literals = new List<string>();
        string text = Literal.Replace(sql, m => { literals.Add(m.Value); return "\u0001" + (literals.Count - 1) + "\u0001"; });
        text = Regex.Replace(text, @"\[([^\]]*)\]", "`$1`");
        text = Regex.Replace(text, @"^\s*DELETE\s+(?!FROM\b)", "DELETE FROM ", Options);
        text = Regex.Replace(text, @"\bGETDATE\s*\(\s*\)", "NOW()", Options);
        text = Regex.Replace(text, @"\bISNULL\s*\(", "IFNULL(", Options);
        text = Regex.Replace(text, @"\b(\w+)\.dbo\.", "$1.", Options);
        text = Regex.Replace(text, @"\bdbo\.", "", Options);
        text = Regex.Replace(text, @"(\bCAST\s*\([^()]*?\bAS\s+)n?varchar\b(\s*\(\s*\d+\s*\))?", "$1CHAR", Options);
        text = Regex.Replace(text, @"\b(NON)?CLUSTERED\s+", "", Options);
        text = Regex.Replace(text, @"\bIDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "AUTO_INCREMENT UNIQUE", Options);
        text = Regex.Replace(text, @"^(\s*ALTER\s+TABLE\s+\S+\s+)ALTER\s+COLUMN\b", "$1MODIFY", Options);
        text = Regex.Replace(text, @"^\s*IF\s+(NOT\s+)?EXISTS\s*(\(.*\))\s*BEGIN\s+(.*?);?\s*END\s*;?\s*$", "BEGIN NOT ATOMIC IF $1EXISTS $2 THEN $3; END IF; END", Options | RegexOptions.Singleline);
        if (Regex.IsMatch(text, @"^\s*ALTER\s+TABLE\s+\S+\s+ADD\s+[^(\s]", Options))
            text = TopLevelComma.Replace(text, ", ADD ");
        for (string before = null; before != text;) {
            before = text;
            text = Concatenation.Replace(text, m => m.Value.IndexOf('\u0001') < 0 ? m.Value : "CONCAT(" + TopLevelPlus.Replace(m.Value, ", ") + ")");
        }
        Match top = Top.Match(text);
        if (top.Success)
            text = top.Groups[1].Value + text.Substring(top.Length).TrimEnd().TrimEnd(';') + " LIMIT " + top.Groups[2].Value;
        return Regex.Replace(text, @"\u0001(\d+)\u0001", m => literals[int.Parse(m.Groups[1].Value)]);
    }
}
