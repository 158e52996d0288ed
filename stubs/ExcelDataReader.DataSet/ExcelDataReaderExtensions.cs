// Stand-in for ExcelDataReader.DataSet, not the vendor's library: reads every sheet of an
// IExcelDataReader into a DataTable of a DataSet.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace ExcelDataReader
{
    public class ExcelDataSetConfiguration
    {
        public bool UseColumnDataType { get; set; } = true;
        public Func<IExcelDataReader, ExcelDataTableConfiguration> ConfigureDataTable { get; set; }
    }

    public class ExcelDataTableConfiguration
    {
        public bool UseHeaderRow { get; set; }
    }

    public static class ExcelDataReaderExtensions
    {
        public static DataSet AsDataSet(this IExcelDataReader reader, ExcelDataSetConfiguration configuration = null)
        {
            configuration = configuration ?? new ExcelDataSetConfiguration();
            var ds = new DataSet();
            do
            {
                var header = (configuration.ConfigureDataTable?.Invoke(reader) ?? new ExcelDataTableConfiguration()).UseHeaderRow;
                var rows = new List<object[]>();
                while (reader.Read())
                    rows.Add(Enumerable.Range(0, reader.FieldCount).Select(reader.GetValue).ToArray());
                var table = new DataTable(reader.Name);
                var names = header && rows.Count > 0 ? rows[0] : new object[0];
                var data = header ? rows.Skip(1).ToList() : rows;
                for (int i = 0; i < reader.FieldCount; i++)
                {
                    var name = i < names.Length ? Convert.ToString(names[i]) : "";
                    // An empty header becomes Column followed by the index, as in the library. A
                    // repeated header gets an underscore and its column index, tried once, whereas
                    // the library counts up from _1 until the name is free.
                    if (name == "") name = "Column" + i;
                    else if (table.Columns.Contains(name)) name += "_" + i;
                    // With UseColumnDataType a column whose values share one type gets that type.
                    var types = configuration.UseColumnDataType ? data.Select(r => r[i]).Where(v => v != null).Select(v => v.GetType()).Distinct().ToList() : null;
                    table.Columns.Add(name, types?.Count == 1 ? types[0] : typeof(object));
                }
                foreach (var r in data)
                    table.Rows.Add(r.Select(v => v ?? DBNull.Value).ToArray());
                ds.Tables.Add(table);
            } while (reader.NextResult());
            return ds;
        }
    }
}
