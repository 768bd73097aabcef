// Stand-in for SQL Server's dialect: the program sends T-SQL text (p_execute @SQL,
// p_GetListByQuery @Query, list profile SQL). This rewrites the T-SQL forms those callers use into
// SQLite's before the text runs.
using System.Text;
using System.Text.RegularExpressions;

namespace BFOnlineServer;

static class TSql
{
    const RegexOptions I = RegexOptions.IgnoreCase | RegexOptions.Singleline;

    public static string ToSqlite(string sql)
    {
        if (string.IsNullOrWhiteSpace(sql)) return sql;
        // STUFF((SELECT ', ' + X FROM ... FOR XML PATH(''), TYPE).value('.', 'VARCHAR(MAX)'), 1, 2, '')
        sql = Regex.Replace(sql,
            @"STUFF\s*\(\s*\(\s*SELECT\s+('[^']*')\s*\+\s*(.+?)\s+FROM\s+(.+?)\s+FOR\s+XML\s+PATH\s*\(\s*''\s*\)\s*(?:,\s*TYPE\s*\)\s*\.value\s*\(\s*'[^']*'\s*,\s*'[^']*'\s*\)|\))\s*,\s*1\s*,\s*\d+\s*,\s*''\s*\)",
            m => $"(SELECT group_concat({m.Groups[2].Value}, {m.Groups[1].Value}) FROM (SELECT {m.Groups[2].Value} FROM {m.Groups[3].Value}))", I);
        sql = Regex.Replace(sql, @"\bOFFSET\s+(\d+)\s+ROWS?\s+FETCH\s+(?:NEXT|FIRST)\s+(\d+)\s+ROWS?\s+ONLY", "LIMIT $2 OFFSET $1", I);
        sql = Regex.Replace(sql, @"\bWITH\s*\(\s*NOLOCK\s*\)", "", I);
        sql = Regex.Replace(sql, @"(?:\bdbo|\[dbo\])\.", "", I);
        sql = Regex.Replace(sql, @"(?<![\w'])N'", "'", I);
        sql = Regex.Replace(sql, @"\bTRUNCATE\s+TABLE\b", "DELETE FROM", I);
        // bit compared with 'True'/'False'
        sql = Regex.Replace(sql, @"(=|<>|!=)\s*'(true|false)'", m => m.Groups[1].Value + (m.Groups[2].Value.Equals("true", StringComparison.OrdinalIgnoreCase) ? " 1" : " 0"), I);
        // 'M/D/YYYY hh:mm:ss' compared with <, <=, > or >= is a date (012 ctrlSearchField's date range): the store's
        // sortable 'yyyy-MM-dd hh:mm:ss', without the fraction, so that a stored midnight written without one is in range
        sql = Regex.Replace(sql, @"(?<!<)([<>]=?)\s*'(\d{1,2})/(\d{1,2})/(\d{4}) (\d{1,2}):(\d\d):(\d\d)'", m =>
            $"{m.Groups[1].Value} '{m.Groups[4].Value}-{m.Groups[2].Value.PadLeft(2, '0')}-{m.Groups[3].Value.PadLeft(2, '0')} {m.Groups[5].Value.PadLeft(2, '0')}:{m.Groups[6].Value}:{m.Groups[7].Value}'");
        // ISNULL is a keyword in SQLite; DATEDIFF(day, a, b) is Store's datediff(a, b)
        sql = Regex.Replace(sql, @"\bISNULL\s*\(", "ifnull(", I);
        sql = Regex.Replace(sql, @"\bDATEDIFF\s*\(\s*day\s*,", "datediff(", I);
        // '...' + x: a + beside a string literal joins text (each literal is matched whole, so a + inside one stays)
        sql = Regex.Replace(sql, @"(\+\s*)?('(?:[^']|'')*')(\s*\+)?",
            m => (m.Groups[1].Success ? "|| " : "") + m.Groups[2].Value + (m.Groups[3].Success ? " ||" : ""));
        return MoveTop(sql);
    }

    /// <summary>"SELECT TOP n ..." becomes "SELECT ... LIMIT n" at the end of that SELECT's scope.</summary>
    static string MoveTop(string sql)
    {
        var rx = new Regex(@"\bSELECT\s+(DISTINCT\s+)?TOP\s*\(?\s*(\d+)\s*\)?(\s+PERCENT)?\s", I);
        for (var m = rx.Match(sql); m.Success; m = rx.Match(sql))
        {
            int end = ScopeEnd(sql, m.Index + m.Length);
            var limit = m.Groups[3].Success ? "" : " LIMIT " + m.Groups[2].Value + " ";
            sql = sql.Substring(0, m.Index) + "SELECT " + m.Groups[1].Value + sql.Substring(m.Index + m.Length, end - m.Index - m.Length).TrimEnd()
                  + limit + sql.Substring(end);
        }
        return sql;
    }

    /// <summary>The index of the ")" closing the enclosing parenthesis, or of ";", or the end.</summary>
    static int ScopeEnd(string sql, int from)
    {
        int depth = 0;
        bool inString = false;
        for (int i = from; i < sql.Length; i++)
        {
            char c = sql[i];
            if (c == '\'') inString = !inString;
            if (inString) continue;
            if (c == '(') depth++;
            else if (c == ')') { if (depth == 0) return i; depth--; }
            else if (c == ';' && depth == 0) return i;
        }
        return sql.Length;
    }
}
