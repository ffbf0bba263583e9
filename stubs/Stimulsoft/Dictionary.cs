// Stand-in for the Stimulsoft report engine used by this project, not the real product.
using System;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;

namespace Stimulsoft.Report.Dictionary
{
    public class StiDictionary
    {
        internal StiDictionary(StiReport report)
        {
            Report = report;
            DataSources = new StiDataSourcesCollection(this);
            Databases = new StiDatabaseCollection();
        }

        public StiReport Report { get; }
        public StiDataSourcesCollection DataSources { get; }
        public StiDatabaseCollection Databases { get; }
    }

    public class StiDataSourcesCollection : StiCollection<StiDataSource>
    {
        public StiDataSourcesCollection(StiDictionary dictionary) : base(s => s.Dictionary = dictionary) { }

        public StiDataSource this[string name]
        {
            get
            {
                return this.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
                    ?? this.FirstOrDefault(s => string.Equals(s.Alias, name, StringComparison.OrdinalIgnoreCase));
            }
        }
    }

    public class StiDatabaseCollection : StiCollection<StiDatabase>
    {
        public StiDatabase this[string name]
        {
            get { return this.FirstOrDefault(d => string.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }
    }

    public class StiDataColumn
    {
        public StiDataColumn(string nameInSource, string name, string alias, Type type)
        {
            NameInSource = nameInSource; Name = name; Alias = alias; Type = type ?? typeof(object);
        }

        public string NameInSource { get; set; }
        public string Name { get; set; }
        public string Alias { get; set; }
        public Type Type { get; set; }
    }

    public class StiDataParameter
    {
        public StiDataParameter(string name, int type, int size)
        {
            Name = name; Type = type; Size = size;
        }

        public string Name { get; set; }
        public int Type { get; set; }
        public int Size { get; set; }
        public object ParameterValue { get; set; }
    }

    public class StiDataParametersCollection : StiCollection<StiDataParameter>
    {
        public StiDataParameter this[string name]
        {
            get { return this.FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }
    }

    public class StiDataSource
    {
        private int position;

        public StiDataSource(string name, string alias)
        {
            Name = name; Alias = alias;
        }

        public string Name { get; set; }
        public string Alias { get; set; }
        public StiCollection<StiDataColumn> Columns { get; } = new StiCollection<StiDataColumn>();
        public StiDictionary Dictionary { get; internal set; }
        public DataTable DataTable { get; set; }

        public int Count { get { return DataTable?.Rows.Count ?? 0; } }

        public object this[string column]
        {
            get
            {
                var t = DataTable;
                if (t == null || position < 0 || position >= t.Rows.Count || !t.Columns.Contains(column)) return null;
                return t.Rows[position][column];
            }
        }

        internal int Position
        {
            get { return position; }
            set { position = value; }
        }

        internal virtual void Connect() { position = 0; }
    }

    public enum StiSqlSourceType { Table, StoredProcedure }

    public class StiSqlSource : StiDataSource
    {
        public StiSqlSource(string nameInSource, string name, string alias, string sqlCommand,
            bool connectOnStart, bool reconnectOnEachRow, int commandTimeout) : base(name, alias)
        {
            NameInSource = nameInSource; SqlCommand = sqlCommand;
            ConnectOnStart = connectOnStart; ReconnectOnEachRow = reconnectOnEachRow; CommandTimeout = commandTimeout;
        }

        public string NameInSource { get; set; }
        public string SqlCommand { get; set; }
        public bool ConnectOnStart { get; set; }
        public bool ReconnectOnEachRow { get; set; }
        public int CommandTimeout { get; set; }
        public StiSqlSourceType Type { get; set; }
        public StiDataParametersCollection Parameters { get; } = new StiDataParametersCollection();

        // Set by StiReport.RegData: registered rows take the place of the query.
        internal bool Registered { get; set; }

        public event EventHandler Connecting;

        /// <summary>
        /// Render here calls Connect on every source whatever ConnectOnStart holds, and
        /// ReconnectOnEachRow is never read; in Stimulsoft a source with ConnectOnStart off is left
        /// unconnected until code connects it.
        /// </summary>
        internal override void Connect()
        {
            base.Connect();
            if (Registered) return;
            Connecting?.Invoke(this, EventArgs.Empty);
            var table = new DataTable(Name);
            if (!string.IsNullOrWhiteSpace(SqlCommand))
            {
                var db = Dictionary?.Databases[NameInSource] as StiSqlDatabase;
                if (db == null)
                    throw new InvalidOperationException("Data source '" + Name + "': no SQL database named '" + NameInSource + "'.");
                try
                {
                    using (var cn = new SqlConnection(db.ConnectionString))
                    using (var cmd = new SqlCommand(SqlCommand, cn))
                    {
                        cmd.CommandTimeout = CommandTimeout;
                        var text = SqlCommand.Trim();
                        cmd.CommandType = Type == StiSqlSourceType.StoredProcedure && text.IndexOfAny(new[] { ' ', '\r', '\n', '\t' }) < 0
                            ? CommandType.StoredProcedure : CommandType.Text;
                        foreach (var p in Parameters)
                        {
                            var sp = cmd.Parameters.AddWithValue(p.Name, p.ParameterValue ?? DBNull.Value);
                            if (p.Size > 0 && p.ParameterValue is string) sp.Size = p.Size;
                        }
                        new SqlDataAdapter(cmd).Fill(table);
                    }
                }
                catch (Exception ex)
                {
                    throw new InvalidOperationException("Data source '" + Name + "': " + ex.Message, ex);
                }
            }
            foreach (var c in Columns)
                if (!table.Columns.Contains(c.NameInSource)) table.Columns.Add(c.NameInSource, c.Type);
            DataTable = table;
        }
    }

    public class StiDatabase
    {
        public StiDatabase(string name, string alias) { Name = name; Alias = alias; }

        public string Name { get; set; }
        public string Alias { get; set; }
    }

    public class StiSqlDatabase : StiDatabase
    {
        public StiSqlDatabase(string name, string alias, string connectionString, bool promptUserNameAndPassword)
            : base(name, alias)
        {
            ConnectionString = connectionString; PromptUserNameAndPassword = promptUserNameAndPassword;
        }

        public string ConnectionString { get; set; }
        public bool PromptUserNameAndPassword { get; set; }
    }

    public abstract class StiAggregateFunctionService
    {
        protected StiAggregateFunctionService() { Init(); }

        public abstract void Init();
        public abstract void CalcItem(object value);
        public abstract object GetValue();

        internal static decimal? ToDecimal(object value)
        {
            if (value == null || value is DBNull) return null;
            if (value is string s)
            {
                if (decimal.TryParse(s, NumberStyles.Number, CultureInfo.CurrentCulture, out var d)) return d;
                if (decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, out d)) return d;
                return null;
            }
            try { return Convert.ToDecimal(value, CultureInfo.CurrentCulture); }
            catch (Exception ex) when (ex is InvalidCastException || ex is FormatException || ex is OverflowException) { return null; }
        }
    }

    public class StiCountFunctionService : StiAggregateFunctionService
    {
        private long count;

        public override void Init() { count = 0; }
        public override void CalcItem(object value) { count++; }
        public override object GetValue() { return count; }
    }

    public class StiSumDecimalFunctionService : StiAggregateFunctionService
    {
        private decimal sum;

        public override void Init() { sum = 0; }
        public override void CalcItem(object value) { sum += ToDecimal(value) ?? 0; }
        public override object GetValue() { return sum; }
    }

    public class StiMinDecimalFunctionService : StiAggregateFunctionService
    {
        private decimal? min;

        public override void Init() { min = null; }

        public override void CalcItem(object value)
        {
            var d = ToDecimal(value);
            if (d.HasValue && (!min.HasValue || d < min)) min = d;
        }

        public override object GetValue() { return min ?? 0m; }
    }

    public class StiMaxDecimalFunctionService : StiAggregateFunctionService
    {
        private decimal? max;

        public override void Init() { max = null; }

        public override void CalcItem(object value)
        {
            var d = ToDecimal(value);
            if (d.HasValue && (!max.HasValue || d > max)) max = d;
        }

        public override object GetValue() { return max ?? 0m; }
    }

    public static class StiFunctionsProgrammingShortcut
    {
        public static object Switch(params object[] condValuePairs)
        {
            for (int i = 0; i + 1 < condValuePairs.Length; i += 2)
                if (condValuePairs[i] is bool b && b) return condValuePairs[i + 1];
            return null;
        }
    }
}
