// Stand-in for the Wilson XmlDbClient provider (not served by any registry): runs the simple SQL that PersonalWebmasterXP's
// TblPages sends (SELECT, INSERT, UPDATE on one table, with a DataTable.Select filter, values given in the text
// or as @name parameters) against an XML file through System.Data, writing changes back to the file.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Text.RegularExpressions;

namespace Wilson.XmlDbClient
{
    public class XmlDbConnection : IDisposable
    {
        internal DataSet Data;

        public string ConnectionString { get; set; }

        public XmlDbCommand CreateCommand()
        {
            return new XmlDbCommand { Connection = this };
        }

        /// <summary>Loads the XML file the connection string names (a missing file gives an empty data set).</summary>
        public void Open()
        {
            Data = new DataSet();
            if (File.Exists(ConnectionString))
                Data.ReadXml(ConnectionString);
        }

        public void Close()
        {
            Data = null;
        }

        public void Dispose()
        {
            Close();
        }

        internal void Save()
        {
            Data.WriteXml(ConnectionString);
        }
    }

    public class XmlDbCommand : IDisposable
    {
        private static readonly Regex select = new Regex(@"^\s*select\s+(?<cols>.+?)\s+from\s+(?<table>\w+)(\s+where\s+(?<where>.*?))?\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex insert = new Regex(@"^\s*insert\s+into\s+(?<table>\w+)\s*\((?<cols>[^)]*)\)\s*values\s*\((?<vals>.*)\)\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex update = new Regex(@"^\s*update\s+(?<table>\w+)\s+set\s+(?<set>.*?)(\s+where\s+(?<where>.*?))?\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex value = new Regex(@"\s*('(?<text>(?:[^']|'')*)'|(?<text>[^,']*?))\s*(,|$)");
        private static readonly Regex assignment = new Regex(@"(?<col>\w+)\s*=\s*('(?<text>(?:[^']|'')*)'|(?<text>[^,']*?))\s*(,|$)");
        private static readonly Regex parameter = new Regex(@"@\w+");

        public string CommandText { get; set; }

        /// <summary>Values by name ("@Caption"), for the @names in CommandText.</summary>
        public Dictionary<string, object> Parameters { get; } = new Dictionary<string, object>();

        public XmlDbConnection Connection { get; set; }

        /// <summary>Runs an INSERT or UPDATE, writes the file and returns the number of rows changed.</summary>
        public int ExecuteNonQuery()
        {
            DataSet data = Connection.Data;
            string text = Bound();
            Match m = insert.Match(text);
            if (m.Success)
            {
                DataTable table = data.Tables[m.Groups["table"].Value] ?? data.Tables.Add(m.Groups["table"].Value);
                string[] cols = m.Groups["cols"].Value.Split(',');
                List<string> vals = Values(m.Groups["vals"].Value);
                DataRow row = table.NewRow();
                for (int i = 0; i < cols.Length; i++)
                {
                    string col = cols[i].Trim();
                    if (!table.Columns.Contains(col)) table.Columns.Add(col);
                    row[col] = vals[i];
                }
                table.Rows.Add(row);
                Connection.Save();
                return 1;
            }
            m = update.Match(text);
            if (!m.Success)
                throw new InvalidOperationException("Unsupported command: " + CommandText);
            DataRow[] rows = Rows(data, m);
            foreach (Match set in assignment.Matches(m.Groups["set"].Value))
            {
                if (set.Length == 0) continue;
                foreach (DataRow row in rows)
                    row[set.Groups["col"].Value] = set.Groups["text"].Value.Replace("''", "'");
            }
            if (rows.Length > 0) Connection.Save();
            return rows.Length;
        }

        /// <summary>Runs a SELECT; a missing table or no match gives an empty reader.</summary>
        public XmlDbDataReader ExecuteReader()
        {
            Match m = select.Match(Bound());
            if (!m.Success)
                throw new InvalidOperationException("Unsupported command: " + CommandText);
            return new XmlDbDataReader(Rows(Connection.Data, m));
        }

        public void Dispose() { }

        /// <summary>The command with each parameter written in as a quoted value, the form the statements above read.</summary>
        private string Bound()
        {
            return parameter.Replace(CommandText, p => Parameters.ContainsKey(p.Value) ? "'" + Convert.ToString(Parameters[p.Value]).Replace("'", "''") + "'" : p.Value);
        }

        private static DataRow[] Rows(DataSet data, Match m)
        {
            DataTable table = data.Tables[m.Groups["table"].Value];
            if (table == null) return new DataRow[0];
            string where = m.Groups["where"].Value;
            return where.Trim().Length == 0 ? table.Select() : table.Select(where);
        }

        private static List<string> Values(string text)
        {
            List<string> vals = new List<string>();
            foreach (Match v in value.Matches(text))
                if (v.Length > 0) vals.Add(v.Groups["text"].Value.Replace("''", "'"));
            return vals;
        }
    }

    public class XmlDbDataReader
    {
        private readonly DataRow[] rows;
        private int index = -1;

        internal XmlDbDataReader(DataRow[] rows) { this.rows = rows; }

        public bool Read()
        {
            return ++index < rows.Length;
        }

        /// <summary>The column's value in the current row; Nothing for a missing column or an empty value.</summary>
        public object this[string name]
        {
            get
            {
                DataRow row = rows[index];
                if (!row.Table.Columns.Contains(name) || row.IsNull(name)) return null;
                return row[name];
            }
        }

        public void Close() { }
    }
}
