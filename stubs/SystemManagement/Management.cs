// Stand-in for Windows WMI (System.Management), which Mono does not implement: only the types and
// members EvdeRix calls. Queries of the form SELECT props FROM class [WHERE prop = value] are
// answered from this machine's CUPS printers and jobs (see Cups.cs).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;

namespace System.Management
{
    /// <summary>
    /// Answers WQL SELECT queries on Win32_Printer and Win32_PrintJob from the rows Cups builds,
    /// then filters and projects them into ManagementObjects whose properties match in any casing.
    /// </summary>
    public class ObjectQuery
    {
        public ObjectQuery(string query)
        {
            QueryString = query;
        }

        public string QueryString { get; set; }
    }

    /// <summary>Always the local machine's printers.</summary>
    public class ManagementScope
    {
    }

    public class ManagementObjectSearcher
    {
        static readonly Regex Select = new Regex(@"^\s*SELECT\s+(?<props>.+?)\s+FROM\s+(?<cls>\w+)(\s+WHERE\s+(?<where>.+?))?\s*$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);
        static readonly Regex Condition = new Regex(@"^\s*(?<prop>\w+)\s*=\s*(?<val>'(?:\\.|[^'\\])*'|[^\s']+)\s*$",
            RegexOptions.Singleline);

        private readonly ObjectQuery query;

        /// <summary>
        /// The scope is ignored, unlike System.Management, where it chooses the machine and
        /// namespace the query runs on.
        /// </summary>
        public ManagementObjectSearcher(ManagementScope scope, ObjectQuery query)
        {
            this.query = query;
        }

        /// <summary>Runs the query anew on each call, as WMI does.</summary>
        public ManagementObjectCollection Get()
        {
            Match m = Select.Match(query.QueryString);
            if (!m.Success)
                throw new ArgumentException("Invalid query: " + query.QueryString);

            List<Dictionary<string, object>> rows;
            string cls = m.Groups["cls"].Value;
            if (cls.Equals("Win32_Printer", StringComparison.OrdinalIgnoreCase))
                rows = Cups.Printers();
            else if (cls.Equals("Win32_PrintJob", StringComparison.OrdinalIgnoreCase))
                rows = Cups.Jobs();
            else
                throw new ArgumentException("Invalid class: " + cls);

            string where = m.Groups["where"].Value;
            if (where.Length > 0)
            {
                // Only a single prop = value condition is understood, unlike WQL, which also
                // allows AND, OR, LIKE and other comparisons. A bad query or class gives
                // ArgumentException here, not ManagementException.
                Match c = Condition.Match(where);
                if (!c.Success)
                    throw new ArgumentException("Invalid query: " + query.QueryString);
                // WQL string literals escape quotes and backslashes with a backslash.
                string val = c.Groups["val"].Value;
                if (val.StartsWith("'"))
                    val = Regex.Replace(val.Substring(1, val.Length - 2), @"\\(.)", "$1");
                string prop = c.Groups["prop"].Value;
                rows = rows.Where(r => string.Equals(Convert.ToString(r[Key(r, prop)], CultureInfo.InvariantCulture), val,
                    StringComparison.OrdinalIgnoreCase)).ToList();
            }

            string props = m.Groups["props"].Value.Trim();
            ManagementObjectCollection result = new ManagementObjectCollection();
            foreach (Dictionary<string, object> row in rows)
            {
                ManagementObject mo = new ManagementObject();
                IEnumerable<string> names = props == "*" ? row.Keys : props.Split(',').Select(p => p.Trim());
                foreach (string name in names)
                    mo.Properties.Add(new PropertyData(Key(row, name), row[Key(row, name)]));
                result.Add(mo);
            }
            return result;
        }

        /// <summary>The class's own spelling of a property named in any casing.</summary>
        private static string Key(Dictionary<string, object> row, string name)
        {
            string key = row.Keys.FirstOrDefault(k => k.Equals(name, StringComparison.OrdinalIgnoreCase));
            if (key == null)
                throw new ArgumentException("Invalid query: no property " + name);
            return key;
        }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        private readonly List<ManagementObject> items = new List<ManagementObject>();

        internal void Add(ManagementObject item)
        {
            items.Add(item);
        }

        public IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }
    }

    public class ManagementBaseObject
    {
        private readonly PropertyDataCollection properties = new PropertyDataCollection();

        public PropertyDataCollection Properties
        {
            get { return properties; }
        }
    }

    public class ManagementObject : ManagementBaseObject
    {
    }

    public class PropertyDataCollection : IEnumerable
    {
        private readonly List<PropertyData> items = new List<PropertyData>();

        internal void Add(PropertyData item)
        {
            items.Add(item);
        }

        /// <summary>Property names match in any casing, as in WMI.</summary>
        public PropertyData this[string propertyName]
        {
            get
            {
                PropertyData p = items.FirstOrDefault(i => i.Name.Equals(propertyName, StringComparison.OrdinalIgnoreCase));
                if (p == null)
                    throw new KeyNotFoundException("Not found: " + propertyName);
                return p;
            }
        }

        public IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }
    }

    public class PropertyData
    {
        internal PropertyData(string name, object value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; private set; }

        public object Value { get; private set; }
    }
}
