// Writes each requisition template (.xls) from its plain-text layout (.txt) in the given folder.
// Layout lines (rows and columns zero-based, as the code's SetValue/GetValue use them):
//   sheet NAME            starts a new sheet
//   size ROWS COLS        makes the sheet's used range ROWS x COLS
//   text R C VALUE        string cell        num R C VALUE   number cell
//   formula R C EXPR      formula cell       textfmt R[-R2] C[-C2]  cells formatted as text ("@")
//   cells R[-R2] C[-C2]   blank cells (the form's item area)
//   width C CHARS         column width       # ...            comment
using System;
using System.Globalization;
using System.IO;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

static class Program
{
    static int Main(string[] args)
    {
        if (args.Length < 2) { Console.Error.WriteLine("MakeTemplates <layout dir> <output dir>"); return 2; }
        Directory.CreateDirectory(args[1]);
        foreach (var spec in Directory.GetFiles(args[0], "*.txt"))
        {
            var outFile = Path.Combine(args[1], Path.GetFileNameWithoutExtension(spec) + ".xls");
            if (File.Exists(outFile) && File.GetLastWriteTimeUtc(outFile) > File.GetLastWriteTimeUtc(spec)) continue;
            Write(spec, outFile);
            Console.WriteLine("MakeTemplates: " + outFile);
        }
        return 0;
    }

    static ICell At(ISheet sh, int r, int c) => (sh.GetRow(r) ?? sh.CreateRow(r)).GetCell(c) ?? sh.GetRow(r).CreateCell(c);

    static void Write(string spec, string outFile)
    {
        var wb = new HSSFWorkbook();
        ISheet sh = null;
        ICellStyle textStyle = wb.CreateCellStyle();
        textStyle.DataFormat = wb.CreateDataFormat().GetFormat("@");
        foreach (var raw in File.ReadAllLines(spec))
        {
            var line = raw.Trim();
            if (line.Length == 0 || line.StartsWith("#")) continue;
            var p = line.Split(new[] { ' ' }, 4, StringSplitOptions.RemoveEmptyEntries);
            int I(int i) => int.Parse(p[i], CultureInfo.InvariantCulture);
            switch (p[0])
            {
                case "sheet": sh = wb.CreateSheet(line.Substring(6).Trim()); break;
                case "size": At(sh, I(1) - 1, I(2) - 1); break;
                case "text": At(sh, I(1), I(2)).SetCellValue(p.Length > 3 ? p[3] : ""); break;
                case "num": At(sh, I(1), I(2)).SetCellValue(double.Parse(p[3], CultureInfo.InvariantCulture)); break;
                case "formula": At(sh, I(1), I(2)).SetCellFormula(p[3]); break;
                case "textfmt":
                case "cells":
                    var rr = p[1].Split('-'); var cc = p[2].Split('-');
                    for (int r = int.Parse(rr[0]); r <= int.Parse(rr[rr.Length - 1]); r++)
                        for (int c = int.Parse(cc[0]); c <= int.Parse(cc[cc.Length - 1]); c++)
                        {
                            var cell = At(sh, r, c);
                            if (p[0] == "textfmt") cell.CellStyle = textStyle;
                        }
                    break;
                case "width": sh.SetColumnWidth(I(1), I(2) * 256); break;
                default: throw new FormatException(spec + ": " + line);
            }
        }
        var tmp = outFile + ".tmp";
        using (var fs = new FileStream(tmp, FileMode.Create, FileAccess.Write)) wb.Write(fs);
        if (File.Exists(outFile)) File.Delete(outFile);
        File.Move(tmp, outFile);
    }
}
