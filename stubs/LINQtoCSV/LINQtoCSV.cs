// Stand-in for the LINQtoCSV package (not served here): CsvContext.Read parses CSV text (quoted fields,
// doubled quotes) into objects whose properties carry CsvColumnAttribute, in FieldIndex order.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;

namespace LINQtoCSV
{
    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field)]
    public class CsvColumnAttribute : Attribute
    {
        public string Name { get; set; }
        public int FieldIndex { get; set; } = int.MaxValue;
        public bool CanBeNull { get; set; } = true;
    }

    public class CsvFileDescription
    {
        public char SeparatorChar { get; set; } = ',';
        public bool FirstLineHasColumnNames { get; set; } = true;
        public bool EnforceCsvColumnAttribute { get; set; }
    }

    public class CsvContext
    {
        public IEnumerable<T> Read<T>(string fileName, CsvFileDescription fileDescription) where T : class, new()
        {
            using (var reader = new StreamReader(fileName))
                return Read<T>(reader, fileDescription);
        }

        public IEnumerable<T> Read<T>(StreamReader stream, CsvFileDescription fileDescription) where T : class, new()
        {
            var properties = typeof(T).GetProperties()
                .Where(p => p.CanWrite && (p.GetCustomAttribute<CsvColumnAttribute>() != null || !fileDescription.EnforceCsvColumnAttribute))
                .OrderBy(p => p.GetCustomAttribute<CsvColumnAttribute>()?.FieldIndex ?? int.MaxValue)
                .ToList();
            var result = new List<T>();
            // The header line is skipped unread. Columns map to properties by position in
            // FieldIndex order and Name is never matched, unlike the library, which matches header
            // names.
            if (fileDescription.FirstLineHasColumnNames) stream.ReadLine();
            string line;
            while ((line = stream.ReadLine()) != null)
            {
                if (line.Trim().Length == 0) continue;
                var fields = SplitLine(line, fileDescription.SeparatorChar);
                var item = new T();
                for (int i = 0; i < fields.Count && i < properties.Count; i++)
                    properties[i].SetValue(item, Convert(fields[i], properties[i].PropertyType));
                result.Add(item);
            }
            return result;
        }

        private static object Convert(string text, Type type)
        {
            var underlying = Nullable.GetUnderlyingType(type);
            if (text.Length == 0 && (underlying != null || !type.IsValueType)) return null;
            // Parsing always uses the invariant culture here, whereas the library uses the file
            // description's culture.
            return System.Convert.ChangeType(text, underlying ?? type, System.Globalization.CultureInfo.InvariantCulture);
        }

        private static List<string> SplitLine(string line, char separator)
        {
            var fields = new List<string>();
            var field = new StringBuilder();
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                char c = line[i];
                if (quoted)
                {
                    if (c == '"' && i + 1 < line.Length && line[i + 1] == '"') { field.Append('"'); i++; }
                    else if (c == '"') quoted = false;
                    else field.Append(c);
                }
                else if (c == '"') quoted = true;
                else if (c == separator) { fields.Add(field.ToString()); field.Clear(); }
                else field.Append(c);
            }
            fields.Add(field.ToString());
            return fields;
        }
    }
}
