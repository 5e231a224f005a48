// Stand-in for the quameTo database component (COM server and its SQL database): the work every
// record class (PartDatClass, PartGrpClass, ...) of the component does. A record holds the values
// of its table's fields and a SQLFlagConstants flag per field; Find fills its record set with the
// stored rows whose flagged fields match, FirstRec/NextRec/... walk that set into the fields, and
// AddRec/UpdateRec build it by hand for AddBuffer. The thin per-table classes (PartDatStandIn...)
// are generated at build time (Generator/RecordClassGenerator.cs) and hand their field properties
// to this base; `New PartDat` reaches them through ComIdentity.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>A field of a record's table: its name and the type of its property.</summary>
    public sealed class FieldSpec
    {
        public FieldSpec(string name, Type type)
        {
            Name = name;
            Type = type;
        }

        public string Name { get; }
        public Type Type { get; }
    }

    public abstract class Record
    {
        // The key of each table, which Add gives a new ID unless told otherwise.
        private static readonly Dictionary<string, string> TableKeys = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "AccDat", "Acc" }, { "AccGrp", "Acgp" }, { "AccLink", "Link" }, { "AreaInf", "Area" }, { "CacDat", "Cac" },
            { "CacGrp", "Cagp" }, { "CoInf", "Co" }, { "CtrlLim", "Ctrl" }, { "DefDat", "Def" }, { "DefGrp", "Dfgp" },
            { "DefOpp", "Dfop" }, { "DeptInf", "Dept" }, { "DescDat", "Desc" }, { "DescGrp", "Dsgp" }, { "DetLim", "Id" },
            { "DivInf", "Div" }, { "DocInf", "Id" }, { "EmplInf", "Empl" }, { "EmplXtr", "Xtra" }, { "SmplReqTest", "Id" }, { "EvntInf", "Evnt" }, { "JobDat", "Job" },
            { "JobDsc", "Jbds" }, { "JobGrp", "Jbgp" }, { "JobOp", "Jbop" }, { "JobOpDsc", "Jods" }, { "JobOpLot", "Jolt" },
            { "JobOpPrcs", "Jopr" }, { "JobSum", "Jbsm" }, { "LimTyp", "Ltyp" }, { "LotSum", "Ltsm" }, { "MeasTyp", "Mtyp" },
            { "NccLim", "Nccl" }, { "NetInf", "Net" }, { "PartDat", "Part" }, { "PartGrp", "Ptgp" }, { "PartLot", "Lot" },
            { "PartRev", "Ptrv" }, { "PartSn", "Sn" }, { "PrcsDat", "Prcs" }, { "PrcsGrp", "Prgp" }, { "PrcsStateDef", "State" },
            { "PrcsStateLog", "Id" }, { "PrcsUnt", "Prut" }, { "SecuInf", "Secu" }, { "SgrpInf", "Sgrp" }, { "ShftDat", "Shft" },
            { "ShftGrp", "Shgp" }, { "SiteInf", "Site" }, { "SmplReq", "Sreq" }, { "SmplReqCoact", "Coac" }, { "SpcMail", "Mail" },
            { "SpecLim", "Spec" }, { "TestDat", "Test" }, { "TestGrp", "Tsgp" }, { "UnitTyp", "Utyp" }, { "WkstInf", "Wkst" },
        };

        private const int ComparisonMask = 15;
        private static readonly string[] AutomaticDates = { "Crtm", "Edtm", TransactionTime };
        // The time of a row's last write, which the database keeps and the readers select changes by.
        private const string TransactionTime = "Trtm";

        private readonly string table;
        private readonly FieldSpec[] fields;
        private readonly string key;
        private readonly Dictionary<string, object> values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, SQLFlagConstants> flags = new Dictionary<string, SQLFlagConstants>(StringComparer.OrdinalIgnoreCase);
        private readonly List<Dictionary<string, object>> records = new List<Dictionary<string, object>>();
        private int current = -1;

        protected Record(string table, FieldSpec[] fields)
        {
            this.table = table;
            this.fields = fields;
            if (TableKeys.TryGetValue(table, out string name) && fields.Any(f => f.Name == name && f.Type == typeof(int))) key = name;
            Clear();
        }

        /// <summary>The most rows Find puts in the record set (0: all).</summary>
        public int Buffer { get; set; }

        /// <summary>The number of rows in the record set.</summary>
        public object CountRec
        {
            get { return records.Count; }
        }

        /// <summary>The number of stored rows that the Where flags select (the default member).</summary>
        [IndexerName("Count")]
        public object this[Database DB]
        {
            get { return Store(DB).Run(data => Select(Table(data)).Count(), false); }
        }

        public void Clear()
        {
            foreach (FieldSpec field in fields)
            {
                values[field.Name] = DefaultOf(field.Type);
                flags[field.Name] = SQLFlagConstants.NoSQLFlags;
            }
            records.Clear();
            current = -1;
        }

        public void InitializeFlags(SQLFlagConstants Value)
        {
            foreach (FieldSpec field in fields) flags[field.Name] = Value;
        }

        public bool Add(Database DB, DatabaseAddConstants Options)
        {
            DataSourceStore store = StoreOrNull(DB);
            if (store == null) return false;
            bool added = store.Run(data => Insert(Table(data), values, Options), true);
            // The new key and dates show in the current row as well.
            if (added && current >= 0 && current < records.Count)
                foreach (KeyValuePair<string, object> value in values) records[current][value.Key] = value.Value;
            return added;
        }

        public bool AddBuffer(Database DB, DatabaseAddConstants Options)
        {
            DataSourceStore store = StoreOrNull(DB);
            if (store == null) return false;
            bool added = store.Run(data => records.All(row => Insert(Table(data), row, Options)), true);
            if (current >= 0) LoadCurrent();
            return added;
        }

        public bool Edit(Database DB)
        {
            DataSourceStore store = StoreOrNull(DB);
            if (store == null) return false;
            string[] updated = fields.Where(f => (flags[f.Name] & SQLFlagConstants.UpdateField) != 0).Select(f => f.Name).ToArray();
            // With no field flagged UpdateField, every field that selects nothing is written.
            if (updated.Length == 0)
                updated = fields.Where(f => ((int)flags[f.Name] & ComparisonMask) == 0 && f.Name != TransactionTime).Select(f => f.Name).ToArray();
            store.Run(data =>
            {
                // Trtm is stamped unless the caller writes a time of its own into it.
                bool stamped = fields.Any(f => f.Name == TransactionTime)
                    && !(updated.Contains(TransactionTime) && values[TransactionTime] is DateTime given && given != default(DateTime));
                foreach (DataRow row in Select(Table(data)))
                {
                    foreach (string name in updated) row[name] = values[name] ?? DBNull.Value;
                    if (stamped) row[TransactionTime] = WriteTime();
                }
                return true;
            }, updated.Length > 0);
            return true;
        }

        public bool Delete(Database DB)
        {
            DataSourceStore store = StoreOrNull(DB);
            if (store == null) return false;
            store.Run(data =>
            {
                foreach (DataRow row in Select(Table(data))) row.Delete();
                data.AcceptChanges();
                return true;
            }, true);
            return true;
        }

        /// <summary>Deletes the stored rows of the record set: by key where the table has one.</summary>
        public bool DeleteBuffer(Database DB)
        {
            DataSourceStore store = StoreOrNull(DB);
            if (store == null) return false;
            store.Run(data =>
            {
                DataTable rows = Table(data);
                foreach (Dictionary<string, object> record in records)
                {
                    IEnumerable<string> match = key != null ? new[] { key } : fields.Select(f => f.Name);
                    foreach (DataRow row in rows.Rows.Cast<DataRow>().Where(r => match.All(name => Compare(r[name], record[name]) == 0)).ToList())
                        row.Delete();
                }
                data.AcceptChanges();
                return true;
            }, true);
            return true;
        }

        /// <summary>
        /// Fills the record set with the stored rows whose flagged fields match (ordered by the
        /// OrderBy flags, at most Buffer rows) and shows the first; true when any matched.
        /// </summary>
        public bool Find(Database DB, int Options)
        {
            DataSourceStore store = StoreOrNull(DB);
            if (store == null) return false;
            List<Dictionary<string, object>> found = store.Run(data =>
            {
                IEnumerable<DataRow> rows = Select(Table(data));
                IOrderedEnumerable<DataRow> ordered = null;
                foreach (FieldSpec field in fields)
                {
                    SQLFlagConstants flag = flags[field.Name];
                    if ((flag & (SQLFlagConstants.OrderByAscending | SQLFlagConstants.OrderByDescending)) == 0) continue;
                    bool descending = (flag & SQLFlagConstants.OrderByDescending) != 0;
                    Func<DataRow, object> by = r => r[field.Name];
                    var comparer = Comparer<object>.Create(Compare);
                    ordered = ordered == null
                        ? (descending ? rows.OrderByDescending(by, comparer) : rows.OrderBy(by, comparer))
                        : (descending ? ordered.ThenByDescending(by, comparer) : ordered.ThenBy(by, comparer));
                }
                rows = ordered ?? rows;
                if (Buffer > 0) rows = rows.Take(Buffer);
                return rows.Select(ToRecord).ToList();
            }, false);
            records.Clear();
            records.AddRange(found);
            current = -1;
            return FirstRec();
        }

        public bool FillList(Database DB, object ListToFill)
        {
            throw new NotSupportedException("FillList is not part of the quameTo stand-in.");
        }

        public bool GotoRec(int Index)
        {
            if (Index < 0 || Index >= records.Count) return false;
            current = Index;
            LoadCurrent();
            return true;
        }

        public bool FirstRec()
        {
            return GotoRec(0);
        }

        public bool NextRec()
        {
            return GotoRec(current + 1);
        }

        public bool PrevRec()
        {
            return GotoRec(current - 1);
        }

        public bool LastRec()
        {
            return GotoRec(records.Count - 1);
        }

        /// <summary>Appends the field values of another record of this table to the record set and shows them.</summary>
        protected void AddRecord(object Value)
        {
            records.Add(new Dictionary<string, object>(((Record)ComIdentity.Unwrap(Value)).values, StringComparer.OrdinalIgnoreCase));
            current = records.Count - 1;
            LoadCurrent();
        }

        /// <summary>Replaces the current row of the record set with another record's field values.</summary>
        protected void UpdateRecord(object Value)
        {
            var copy = new Dictionary<string, object>(((Record)ComIdentity.Unwrap(Value)).values, StringComparer.OrdinalIgnoreCase);
            if (current < 0 || current >= records.Count)
            {
                records.Add(copy);
                current = records.Count - 1;
            }
            else
            {
                records[current] = copy;
            }
            LoadCurrent();
        }

        protected T GetField<T>(string name)
        {
            object value = values[name];
            if (value == null) return (T)DefaultOf(typeof(T));
            return value is T typed ? typed : (T)Convert.ChangeType(value, typeof(T), System.Globalization.CultureInfo.InvariantCulture);
        }

        // The fields are the current row of the record set: a change shows there too.
        protected void SetField(string name, object value)
        {
            values[name] = value;
            if (current >= 0 && current < records.Count) records[current][name] = value;
        }

        protected SQLFlagConstants GetFlag(string name)
        {
            return flags[name];
        }

        protected void SetFlag(string name, SQLFlagConstants value)
        {
            flags[name] = value;
        }

        private void LoadCurrent()
        {
            foreach (KeyValuePair<string, object> value in records[current]) values[value.Key] = value.Value;
        }

        private Dictionary<string, object> ToRecord(DataRow row)
        {
            var record = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (FieldSpec field in fields)
                record[field.Name] = row[field.Name] is DBNull ? DefaultOf(field.Type) : row[field.Name];
            return record;
        }

        // The stored rows that match every field carrying a comparison flag.
        private IEnumerable<DataRow> Select(DataTable rows)
        {
            var conditions = fields.Select(f => new { f.Name, Comparison = (int)flags[f.Name] & ComparisonMask, Value = values[f.Name] })
                .Where(c => c.Comparison != 0).ToList();
            return rows.Rows.Cast<DataRow>().Where(row => conditions.All(c => Matches(row[c.Name], c.Comparison, c.Value))).ToList();
        }

        private static bool Matches(object stored, int comparison, object value)
        {
            if (stored is DBNull || value == null) return false;
            int order = Compare(stored, value);
            switch ((SQLFlagConstants)comparison)
            {
                case SQLFlagConstants.WhereEqual: return order == 0;
                case SQLFlagConstants.WhereGreater: return order > 0;
                case SQLFlagConstants.WhereGreaterEqual: return order >= 0;
                case SQLFlagConstants.WhereLess: return order < 0;
                case SQLFlagConstants.WhereLessEqual: return order <= 0;
                case SQLFlagConstants.WhereNotEqual: return order != 0;
                case SQLFlagConstants.WhereBitSet: return (Convert.ToInt64(stored) & Convert.ToInt64(value)) != 0;
                default: throw new NotSupportedException("Comparison " + comparison + " is not part of the quameTo stand-in.");
            }
        }

        // Text compares as the database's default collation does: case-insensitive, trailing blanks ignored.
        private static int Compare(object left, object right)
        {
            if (left is DBNull || left == null) return right is DBNull || right == null ? 0 : -1;
            if (right is DBNull || right == null) return 1;
            if (left is string || right is string)
                return string.Compare(Convert.ToString(left).TrimEnd(), Convert.ToString(right).TrimEnd(), StringComparison.OrdinalIgnoreCase);
            if (left is DateTime || right is DateTime) return Convert.ToDateTime(left).CompareTo(Convert.ToDateTime(right));
            return Convert.ToDouble(left).CompareTo(Convert.ToDouble(right));
        }

        // Inserts one row: the key gets the next ID unless NoAutomaticID is given with a key of its
        // own, Crtm/Edtm the current UTC time unless NoAutomaticDate is given or the caller set them,
        // and Trtm, the time of the last write, unless the caller set it.
        private bool Insert(DataTable rows, Dictionary<string, object> record, DatabaseAddConstants options)
        {
            if (key != null)
            {
                int id = Convert.ToInt32(record[key] ?? 0);
                if ((options & DatabaseAddConstants.NoAutomaticID) == 0 || id == 0)
                    id = rows.Rows.Cast<DataRow>().Select(r => r[key] is DBNull ? 0 : Convert.ToInt32(r[key])).DefaultIfEmpty(0).Max() + 1;
                else if (rows.Rows.Cast<DataRow>().Any(r => Compare(r[key], id) == 0))
                    return false;
                record[key] = id;
            }
            DateTime now = WriteTime();
            foreach (string date in AutomaticDates)
                if (((options & DatabaseAddConstants.NoAutomaticDate) == 0 || date == TransactionTime)
                    && record.TryGetValue(date, out object value) && value is DateTime set && set == default(DateTime))
                    record[date] = now;
            DataRow row = rows.NewRow();
            foreach (FieldSpec field in fields) row[field.Name] = record[field.Name] ?? DBNull.Value;
            rows.Rows.Add(row);
            return true;
        }

        // This record's table in the data source, with a column for each field.
        private DataTable Table(DataSet data)
        {
            DataTable rows = data.Tables[table] ?? data.Tables.Add(table);
            foreach (FieldSpec field in fields)
            {
                if (rows.Columns.Contains(field.Name)) continue;
                DataColumn column = rows.Columns.Add(field.Name, field.Type == typeof(object) ? typeof(string) : field.Type);
                if (field.Type == typeof(DateTime)) column.DateTimeMode = DataSetDateTime.Unspecified;
            }
            return rows;
        }

        // The time of a write as a date field hands it back (whole milliseconds), so that a row is
        // selected by the Trtm read from it.
        private static DateTime WriteTime()
        {
            DateTime now = DateTime.UtcNow;
            return now.AddTicks(-(now.Ticks % TimeSpan.TicksPerMillisecond));
        }

        private static DataSourceStore StoreOrNull(Database DB)
        {
            var database = ComIdentity.Unwrap(DB) as DatabaseStandIn;
            return database != null && database.IsConnected ? database.Store : null;
        }

        private static DataSourceStore Store(Database DB)
        {
            return StoreOrNull(DB) ?? throw new InvalidOperationException("The database is not connected.");
        }

        private static object DefaultOf(Type type)
        {
            if (type == typeof(string)) return "";
            return type.IsValueType ? Activator.CreateInstance(type) : null;
        }
    }
}
