// Stand-in for the Deklarit runtime over SQL Server (written from RALBETO's callers): the T-SQL
// forms of the adapters' SQL that SQLite lacks, rewritten to SQLite's.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;

namespace Deklarit.Data
{
    /// <summary>
    /// Rewrites only the forms the files use: the table hints (NOLOCK) and (UPDLOCK), SELECT TOP n
    /// (to LIMIT n at the end of its own SELECT, also inside IN ( ... ) and NOT IN ( ... )),
    /// SCOPE_IDENTITY(), convert( DATETIME, 'text', style ), string concatenation with + and a
    /// qualified ORDER BY column after a derived table.
    /// String literals are left as they are.
    /// </summary>
    internal sealed class TSql
    {
        private const char Open = '\u0001', Close = '\u0002';

        private static readonly Regex Literal = new Regex("'(?:[^']|'')*'");
        private static readonly Regex Hint = new Regex(@"(?:\bWITH\s*)?\(\s*(NOLOCK|UPDLOCK)\s*\)", RegexOptions.IgnoreCase);
        private static readonly Regex HintedTable = new Regex(@"\[([^\]]+)\]\s*(?:\w+\s*)?$");
        private static readonly Regex ConvertDate = new Regex(@"\bconvert\s*\(\s*DATETIME\s*,\s*\u0001(\d+)\u0002\s*(?:,\s*(\d+)\s*)?\)", RegexOptions.IgnoreCase);
        private static readonly Regex ScopeIdentity = new Regex(@"\bSCOPE_IDENTITY\s*\(\s*\)", RegexOptions.IgnoreCase);
        private static readonly Regex PlusAfterLiteral = new Regex(@"\u0002(\s*)\+");
        private static readonly Regex PlusBeforeLiteral = new Regex(@"\+(\s*)\u0001");
        private static readonly Regex Top = new Regex(@"\bSELECT\s+TOP\s*(\(\s*)?(\d+)(?(1)\s*\))\s*", RegexOptions.IgnoreCase | RegexOptions.RightToLeft);
        private static readonly Regex DerivedOrder = new Regex(@"(\)\s*DK_A\d+\s+ORDER\s+BY\s)([^)]*)", RegexOptions.IgnoreCase);
        private static readonly Regex Qualifier = new Regex(@"\bT\d+\.");
        private static readonly Regex ParameterName = new Regex(@"@[A-Za-z_][A-Za-z0-9_]*");
        private static readonly Regex Write = new Regex(@"^\s*(INSERT|UPDATE|DELETE)\b", RegexOptions.IgnoreCase);

        public string Text { get; private set; }

        /// <summary>The SQL inserts, updates or deletes.</summary>
        public bool Writes { get; private set; }

        /// <summary>The table read with (UPDLOCK), if any.</summary>
        public string LockedTable { get; private set; }

        private readonly Dictionary<string, string> parameters = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>The name as the SQL writes it, or null when the SQL does not use the parameter.</summary>
        public string Parameter(string name)
        {
            string used;
            return parameters.TryGetValue(name, out used) ? used : null;
        }

        public static TSql Rewrite(string sql)
        {
            var result = new TSql();
            var literals = new List<string>();
            string text = Literal.Replace(sql ?? "", m => Keep(literals, m.Value));

            text = ConvertDate.Replace(text, m => Keep(literals, "'" + DateLiteral(literals[int.Parse(m.Groups[1].Value)], m.Groups[2].Value) + "'"));
            text = Hint.Replace(text, m =>
            {
                if (m.Groups[1].Value.Equals("UPDLOCK", StringComparison.OrdinalIgnoreCase))
                {
                    Match table = HintedTable.Match(text.Substring(0, m.Index));
                    if (table.Success)
                        result.LockedTable = table.Groups[1].Value;
                }
                return "";
            });
            text = ScopeIdentity.Replace(text, "last_insert_rowid()");
            // SQL Server resolves a qualified ORDER BY column after a derived table (") DK_A1 ORDER
            // BY T1.[X]") by its name among the derived table's columns; SQLite needs the bare name.
            text = DerivedOrder.Replace(text, m => m.Groups[1].Value + Qualifier.Replace(m.Groups[2].Value, ""));
            text = PlusAfterLiteral.Replace(text, Close + "$1||");
            text = PlusBeforeLiteral.Replace(text, "||$1" + Open);
            for (Match top = Top.Match(text); top.Success; top = Top.Match(text))
                text = Limit(text, top);

            foreach (Match p in ParameterName.Matches(text))
                result.parameters[p.Value] = p.Value;
            result.Writes = Write.IsMatch(text);
            result.Text = Restore(text, literals);
            return result;
        }

        /// <summary>Drops "TOP n" and ends its SELECT (up to the parenthesis or statement that closes it) with LIMIT n.</summary>
        private static string Limit(string text, Match top)
        {
            string rest = text.Substring(top.Index + top.Length);
            int depth = 0, end = rest.Length;
            for (int i = 0; i < rest.Length; i++)
            {
                char c = rest[i];
                if (c == '(')
                    depth++;
                else if (c == ')' && depth-- == 0 || c == ';' && depth == 0)
                {
                    end = i;
                    break;
                }
            }
            string scope = rest.Substring(0, end).TrimEnd();
            return text.Substring(0, top.Index) + "SELECT " + scope + " LIMIT " + top.Groups[2].Value + " " + rest.Substring(end);
        }

        /// <summary>The text of a T-SQL date literal in the form dates are stored in.</summary>
        private static string DateLiteral(string literal, string style)
        {
            string value = literal.Substring(1, literal.Length - 2).Replace("''", "'").Trim();
            DateTime date;
            if (style == "112")
                date = DateTime.ParseExact(value, "yyyyMMdd", CultureInfo.InvariantCulture);
            else
                date = DateTime.Parse(value, CultureInfo.InvariantCulture);
            return date.ToString("yyyy-MM-dd HH:mm:ss.FFFFFFF", CultureInfo.InvariantCulture);
        }

        private static string Keep(List<string> literals, string literal)
        {
            literals.Add(literal);
            return Open + (literals.Count - 1).ToString(CultureInfo.InvariantCulture) + Close;
        }

        private static string Restore(string text, List<string> literals)
        {
            var sb = new StringBuilder();
            int i = 0;
            while (i < text.Length)
            {
                int start = text.IndexOf(Open, i);
                if (start < 0)
                {
                    sb.Append(text, i, text.Length - i);
                    break;
                }
                int end = text.IndexOf(Close, start);
                sb.Append(text, i, start - i);
                sb.Append(literals[int.Parse(text.Substring(start + 1, end - start - 1), CultureInfo.InvariantCulture)]);
                i = end + 1;
            }
            return sb.ToString();
        }
    }
}
