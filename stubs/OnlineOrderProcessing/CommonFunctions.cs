// Stand-in for OnlineOrderProcessing.CommonFunctions of the POS link library (another product's):
// log, file moves, and queries and one field-size change against the stand-in POS database.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Text.RegularExpressions;

namespace OnlineOrderProcessing
{
    public class CommonFunctions
    {
        /// <summary>The size the special-instructions field is increased to.</summary>
        public const int SpecialInstructionsSize = 255;

        private static readonly Regex SelectSql = new Regex(
            @"^\s*select\s+(?<cols>.+?)\s+from\s+(?<table>\w+)(?:\s+where\s+(?<where>.+?))?\s*;?\s*$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex AliasSql = new Regex(@"^(?<expr>.+?)\s+as\s+(?<alias>\w+)$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);

        public void WriteLog(string message)
        {
            string folder = Path.Combine(PosLink.DataFolder, "Log");
            Directory.CreateDirectory(folder);
            File.AppendAllText(Path.Combine(folder, "POSLog.txt"),
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "  " + message + Environment.NewLine);
        }

        public void WriteLog(Exception ex) => WriteLog(ex.ToString());

        /// <summary>Moves every file of the source folder into the destination folder, replacing same names.</summary>
        public void MoveFiles(string source, string destination)
        {
            Directory.CreateDirectory(destination);
            if (!Directory.Exists(source)) return;
            foreach (string file in Directory.GetFiles(source))
            {
                string target = Path.Combine(destination, Path.GetFileName(file));
                if (File.Exists(target)) File.Delete(target);
                File.Move(file, target);
            }
        }

        /// <summary>
        /// Answers "SELECT columns FROM table [WHERE condition]" from the stand-in POS database in a
        /// DataSet whose one table is "Table". A column may be an expression with "AS alias"
        /// (DataColumn expression syntax, so + joins strings); the condition is a DataTable filter.
        /// </summary>
        public DataSet dsQueryResult(string sql)
        {
            var m = SelectSql.Match(sql);
            if (!m.Success)
                throw new NotSupportedException("The POS database stand-in answers SELECT ... FROM table [WHERE ...] only: " + sql);
            var source = PosLink.LoadDatabase().Tables[m.Groups["table"].Value];
            if (source == null)
                throw new ArgumentException("No table " + m.Groups["table"].Value + " in the POS database");
            var work = source.Clone();
            foreach (DataRow row in m.Groups["where"].Success ? source.Select(m.Groups["where"].Value) : source.Select())
                work.ImportRow(row);

            var names = new List<string>();
            foreach (string part in m.Groups["cols"].Value.Split(','))
            {
                string item = part.Trim();
                if (item == "*")
                {
                    foreach (DataColumn c in source.Columns) names.Add(c.ColumnName);
                    continue;
                }
                var a = AliasSql.Match(item);
                string expr = a.Success ? a.Groups["expr"].Value.Trim() : item;
                if (work.Columns.Contains(expr) && (!a.Success || string.Equals(expr, a.Groups["alias"].Value, StringComparison.OrdinalIgnoreCase)))
                {
                    names.Add(work.Columns[expr].ColumnName);
                    continue;
                }
                string name = a.Success ? a.Groups["alias"].Value : "Expr" + (names.Count + 1);
                work.Columns.Add(name, typeof(string), expr);
                names.Add(name);
            }
            var result = new DataSet();
            result.Tables.Add(new DataView(work).ToTable("Table", false, names.ToArray()));
            return result;
        }

        /// <summary>Increases the special-instructions field size in the POS database; False if the field is not there.</summary>
        public bool UpdateSize()
        {
            var db = PosLink.LoadDatabase();
            var rows = db.Tables["FieldSizes"].Select("FieldName = 'SpecialInstructions'");
            if (rows.Length == 0) return false;
            foreach (var row in rows) row["FieldSize"] = SpecialInstructionsSize;
            PosLink.SaveDatabase(db);
            return true;
        }
    }
}
