// Stand-in for the NuGet package ExcelDataReader.DataSet (not served here): AsDataSet() turns the
// reader's sheets into a DataSet, one DataTable per sheet named by the sheet's Name, one row per
// sheet row, columns Column0, Column1 ... (no header row), empty cells DBNull.
using System;
using System.Collections.Generic;
using System.Data;

namespace ExcelDataReader
{
    public static class ExcelDataReaderExtensions
    {
        public static DataSet AsDataSet(this IExcelDataReader self)
        {
            var result = new DataSet();
            self.Reset();
            do
            {
                var table = new DataTable(self.Name);
                var rows = new List<object[]>();
                var width = 0;
                while (self.Read())
                {
                    var row = new object[self.FieldCount];
                    for (var i = 0; i < row.Length; i++)
                        row[i] = self.GetValue(i) ?? DBNull.Value;
                    rows.Add(row);
                    width = Math.Max(width, row.Length);
                }
                for (var i = 0; i < width; i++)
                    table.Columns.Add("Column" + i, typeof(object));
                foreach (var row in rows)
                    table.Rows.Add(row);
                result.Tables.Add(table);
            } while (self.NextResult());
            result.AcceptChanges();
            return result;
        }
    }
}
