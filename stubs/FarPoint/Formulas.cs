// Stands in for FarPoint Spread: a small formula evaluator for the sheet's own values
// (cell and range references, also 'Sheet'!A1, numbers, strings, + - * / &, comparisons, SUM, ROUND, IF, T, AND, ISNUMBER).
// Other functions give no value here; the formula text is kept and saved, and Excel computes it when the file opens.
using System;
using System.Collections.Generic;
using System.Globalization;

namespace FarPoint.Win.Spread
{
    internal class Formulas
    {
        [ThreadStatic] static HashSet<(SheetView, int, int)> visiting;
        readonly SheetView sheet; readonly string s; int p;
        Formulas(SheetView sh, string text) { sheet = sh; s = text; }

        /// <summary>The value of the formula of cell (row, column); a circular reference gives no value.</summary>
        public static object Evaluate(SheetView sheet, int row, int column, string formula)
        {
            if (visiting == null) visiting = new HashSet<(SheetView, int, int)>();
            if (!visiting.Add((sheet, row, column))) return null;
            // Any failure while parsing or computing, such as text that is not a number, an
            // unknown function or sheet, or a bad reference, is caught here and leaves the cell
            // with no value (null). Spread gives an error value such as #VALUE!, #NAME? or #REF!
            // instead.
            try { var f = new Formulas(sheet, formula); var v = f.Expr(); f.Ws(); return f.p == f.s.Length ? Scalar(v) : null; }
            catch (Exception) { return null; }
            finally { visiting.Remove((sheet, row, column)); }
        }

        class Range { public SheetView Sheet; public int R1, C1, R2, C2; }

        static object Scalar(object v) => v is Range r ? CellValue(r.Sheet, r.R1, r.C1) : v;
        static object CellValue(SheetView sh, int r, int c)
        {
            var d = sh.Data.Get(r, c);
            if (d == null) return null;
            return d.Formula != null ? Evaluate(sh, r, c, d.Formula) : d.Value;
        }
        static double Num(object v)
        {
            v = Scalar(v);
            if (v == null || v is DBNull) return 0;
            if (v is bool b) return b ? 1 : 0;
            if (v is string str) return str.Length == 0 ? 0 : double.Parse(str, CultureInfo.CurrentCulture);
            return Convert.ToDouble(v);
        }
        static string Str(object v) { v = Scalar(v); return v == null ? "" : v is double d ? d.ToString(CultureInfo.CurrentCulture) : Convert.ToString(v); }
        static bool IsNum(object v) { v = Scalar(v); return v != null && !(v is string) && !(v is bool) && !(v is DBNull) && !(v is DateTime); }

        void Ws() { while (p < s.Length && s[p] == ' ') p++; }
        bool Eat(string t) { Ws(); if (string.CompareOrdinal(s, p, t, 0, t.Length) == 0) { p += t.Length; return true; } return false; }

        object Expr()
        {
            var a = Concat();
            while (true)
            {
                string op = Eat("<>") ? "<>" : Eat("<=") ? "<=" : Eat(">=") ? ">=" : Eat("=") ? "=" : Eat("<") ? "<" : Eat(">") ? ">" : null;
                if (op == null) return a;
                var b = Concat();
                object x = Scalar(a), y = Scalar(b);
                int c = (IsNum(x) || x == null) && (IsNum(y) || y == null) ? Num(x).CompareTo(Num(y))
                      : string.Compare(Str(x), Str(y), StringComparison.OrdinalIgnoreCase);
                a = op == "=" ? c == 0 : op == "<>" ? c != 0 : op == "<" ? c < 0 : op == ">" ? c > 0 : op == "<=" ? c <= 0 : c >= 0;
            }
        }
        object Concat() { var a = Add(); while (Eat("&")) a = Str(a) + Str(Add()); return a; }
        object Add()
        {
            var a = Mul();
            while (true) { if (Eat("+")) a = Num(a) + Num(Mul()); else if (Eat("-")) a = Num(a) - Num(Mul()); else return a; }
        }
        object Mul()
        {
            var a = Unary();
            // Division by zero yields an infinite or NaN double here, not the #DIV/0! error value
            // that Spread gives.
            while (true) { if (Eat("*")) a = Num(a) * Num(Unary()); else if (Eat("/")) a = Num(a) / Num(Unary()); else return a; }
        }
        object Unary() { if (Eat("-")) return -Num(Unary()); if (Eat("+")) return Num(Unary()); return Atom(); }

        object Atom()
        {
            Ws();
            if (Eat("(")) { var v = Expr(); if (!Eat(")")) throw new FormatException(); return v; }
            if (p < s.Length && s[p] == '"')
            {
                var sb = new System.Text.StringBuilder(); p++;
                while (true) { if (s[p] == '"') { if (p + 1 < s.Length && s[p + 1] == '"') { sb.Append('"'); p += 2; continue; } p++; break; } sb.Append(s[p++]); }
                return sb.ToString();
            }
            if (p < s.Length && (char.IsDigit(s[p]) || s[p] == '.'))
            {
                int st = p; while (p < s.Length && (char.IsDigit(s[p]) || s[p] == '.')) p++;
                return double.Parse(s.Substring(st, p - st), CultureInfo.InvariantCulture);
            }
            SheetView target = sheet;
            if (p < s.Length && s[p] == '\'')
            {
                int e = s.IndexOf('\'', p + 1); string name = s.Substring(p + 1, e - p - 1); p = e + 1;
                if (!Eat("!")) throw new FormatException();
                target = FindSheet(name);
            }
            int start = p;
            while (p < s.Length && (char.IsLetterOrDigit(s[p]) || s[p] == '$' || s[p] == '_' || s[p] == '.')) p++;
            string word = s.Substring(start, p - start);
            if (word.Length == 0) throw new FormatException();
            Ws();
            if (p < s.Length && s[p] == '!' ) { p++; target = FindSheet(word); return Atom2(target); }
            if (p < s.Length && s[p] == '(' && target == sheet) { p++; return Call(word.ToUpperInvariant()); }
            if (word.Equals("TRUE", StringComparison.OrdinalIgnoreCase)) return true;
            if (word.Equals("FALSE", StringComparison.OrdinalIgnoreCase)) return false;
            p = start; return Atom2(target);
        }

        object Atom2(SheetView target)
        {
            var a = Ref(target);
            if (Eat(":")) { var b = Ref(target); return new Range { Sheet = target, R1 = Math.Min(a.R1, b.R1), C1 = Math.Min(a.C1, b.C1), R2 = Math.Max(a.R1, b.R1), C2 = Math.Max(a.C1, b.C1) }; }
            return a;
        }

        Range Ref(SheetView target)
        {
            Ws();
            if (p < s.Length && s[p] == '$') p++;
            int col = 0, n = 0;
            while (p < s.Length && char.IsLetter(s[p])) { col = col * 26 + (char.ToUpperInvariant(s[p]) - 'A' + 1); p++; n++; }
            if (n == 0) throw new FormatException();
            if (p < s.Length && s[p] == '$') p++;
            int st = p; while (p < s.Length && char.IsDigit(s[p])) p++;
            if (p == st) throw new FormatException();
            int row = int.Parse(s.Substring(st, p - st));
            if (target == null) throw new FormatException();
            return new Range { Sheet = target, R1 = row - 1, C1 = col - 1, R2 = row - 1, C2 = col - 1 };
        }

        SheetView FindSheet(string name)
        {
            var book = sheet.Parent;
            if (book != null) foreach (SheetView sh in book.Sheets) if (string.Equals(sh.SheetName, name, StringComparison.OrdinalIgnoreCase)) return sh;
            throw new FormatException();
        }

        List<object> Args()
        {
            var list = new List<object>();
            if (Eat(")")) return list;
            do list.Add(Expr()); while (Eat(","));
            if (!Eat(")")) throw new FormatException();
            return list;
        }

        object Call(string name)
        {
            var a = Args();
            switch (name)
            {
                case "SUM":
                    double sum = 0;
                    foreach (var x in a)
                        if (x is Range r) { for (int i = r.R1; i <= r.R2; i++) for (int j = r.C1; j <= r.C2; j++) { var v = CellValue(r.Sheet, i, j); if (IsNum(v)) sum += Num(v); } }
                        else sum += Num(x);
                    return sum;
                // A negative digit count makes Math.Round throw, so ROUND(x, -1) gives no value
                // here, whereas Spread, like Excel, rounds to tens.
                case "ROUND": return Math.Round(Num(a[0]), (int)Num(a[1]), MidpointRounding.AwayFromZero);
                case "IF": return Truth(a[0]) ? Scalar(a[1]) : a.Count > 2 ? Scalar(a[2]) : (object)false;
                case "AND": foreach (var x in a) if (!Truth(x)) return false; return true;
                case "ISNUMBER": return IsNum(a[0]);
                case "T": { var v = Scalar(a[0]); return v is string ? v : ""; }
                default: throw new FormatException();
            }
        }
        static bool Truth(object v) { v = Scalar(v); return v is bool b ? b : v is string str ? str.Length > 0 : Num(v) != 0; }
    }
}
