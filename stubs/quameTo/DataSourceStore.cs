// Stand-in for the quameTo database component (COM server and its SQL database): the database
// behind an ODBC data source. Each data source (DSN) is a System.Data.DataSet, one table per
// record type, saved as <DSN>.xml in the stand-in's data folder after every change and read again
// when another process has changed it, so a second run sees what an earlier one wrote.
//
// Settings: the environment variable QUAMETO_DATA_DIR names the data folder (default: the
// machine's common application data folder, BelviMex/quameTo). The data sources that Connect
// accepts are the [sections] of odbc.ini in that folder, as an ODBC data-source list names them;
// a section's "Users = A, B" names the only users that Authenticate accepts for that data source.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml;

namespace BelviMex.Interop.quameTo
{
    internal sealed class DataSourceStore
    {
        public const string FolderVariable = "QUAMETO_DATA_DIR";
        public const string DataSourceList = "odbc.ini";

        private static readonly Dictionary<string, DataSourceStore> Opened = new Dictionary<string, DataSourceStore>(StringComparer.OrdinalIgnoreCase);

        private readonly string path;
        private readonly string lockPath;
        private readonly string dataSource;
        private DataSet data;
        private DateTime loadedWriteTime;
        private long loadedLength = -1;

        private DataSourceStore(string folder, string dataSource)
        {
            this.dataSource = dataSource;
            path = Path.Combine(folder, dataSource + ".xml");
            lockPath = path + ".lock";
        }

        public static string Folder
        {
            get
            {
                string folder = Environment.GetEnvironmentVariable(FolderVariable);
                if (string.IsNullOrEmpty(folder))
                    folder = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BelviMex"), "quameTo");
                return folder;
            }
        }

        /// <summary>The data sources that odbc.ini in the data folder lists (its [section] names).</summary>
        public static IList<string> DataSources()
        {
            string list = Path.Combine(Folder, DataSourceList);
            if (!File.Exists(list)) return new string[0];
            return File.ReadAllLines(list).Select(line => line.Trim())
                .Where(line => line.StartsWith("[") && line.EndsWith("]"))
                .Select(line => line.Substring(1, line.Length - 2).Trim())
                .Where(name => name.Length > 0 && !name.Equals("ODBC Data Sources", StringComparison.OrdinalIgnoreCase))
                .ToList();
        }

        /// <summary>
        /// The user names that a data source's section in odbc.ini gives as <c>Users = A, B</c>, or
        /// null when it gives none (or the list does not name the data source).
        /// </summary>
        public static IList<string> Users(string dataSource)
        {
            string list = Path.Combine(Folder, DataSourceList);
            if (!File.Exists(list)) return null;
            bool inSection = false;
            foreach (string line in File.ReadAllLines(list).Select(l => l.Trim()))
            {
                if (line.StartsWith("[") && line.EndsWith("]"))
                    inSection = line.Substring(1, line.Length - 2).Trim().Equals((dataSource ?? "").Trim(), StringComparison.OrdinalIgnoreCase);
                else if (inSection && line.Contains("=") && line.Substring(0, line.IndexOf('=')).Trim().Equals("Users", StringComparison.OrdinalIgnoreCase))
                    return line.Substring(line.IndexOf('=') + 1).Split(',').Select(name => name.Trim()).ToList();
            }
            return null;
        }

        /// <summary>The store of a listed data source, or Nothing when the list does not name it.</summary>
        public static DataSourceStore Open(string dataSource)
        {
            string listed = DataSources().FirstOrDefault(name => name.Equals((dataSource ?? "").Trim(), StringComparison.OrdinalIgnoreCase));
            if (listed == null) return null;
            string folder = Folder;
            lock (Opened)
            {
                string id = Path.Combine(folder, listed);
                if (!Opened.TryGetValue(id, out DataSourceStore store))
                {
                    store = new DataSourceStore(folder, listed);
                    Opened.Add(id, store);
                }
                return store;
            }
        }

        public bool IsReachable
        {
            get { return File.Exists(Path.Combine(Path.GetDirectoryName(path), DataSourceList)); }
        }

        /// <summary>
        /// Runs one statement on the data source under a lock that other processes honour: the
        /// tables are read again if the file changed since, and saved afterwards when written.
        /// </summary>
        public T Run<T>(Func<DataSet, T> statement, bool write)
        {
            lock (this)
            {
                using (FileStream fileLock = AcquireLock())
                {
                    Load();
                    T result = statement(data);
                    if (write) Save();
                    return result;
                }
            }
        }

        private FileStream AcquireLock()
        {
            for (int attempt = 0; ; attempt++)
            {
                var stream = new FileStream(lockPath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);
                try
                {
                    stream.Lock(0, 1);
                    return stream;
                }
                catch (IOException)
                {
                    stream.Dispose();
                    if (attempt >= 500) throw;
                    Thread.Sleep(20);
                }
            }
        }

        private void Load()
        {
            var file = new FileInfo(path);
            if (!file.Exists)
            {
                if (data == null) data = new DataSet(dataSource);
                return;
            }
            if (data != null && file.LastWriteTimeUtc == loadedWriteTime && file.Length == loadedLength) return;
            var loaded = new DataSet(dataSource);
            loaded.ReadXml(path, XmlReadMode.ReadSchema);
            data = loaded;
            loadedWriteTime = file.LastWriteTimeUtc;
            loadedLength = file.Length;
        }

        private void Save()
        {
            data.AcceptChanges();
            string temporary = path + ".new";
            using (XmlWriter writer = XmlWriter.Create(temporary, new XmlWriterSettings { Indent = true }))
            {
                writer.WriteStartDocument();
                writer.WriteComment(" Stand-in for the quameTo database component: the tables of data source '" + dataSource + "'. ");
                data.WriteXml(writer, XmlWriteMode.WriteSchema);
            }
            if (File.Exists(path)) File.Delete(path);
            File.Move(temporary, path);
            var file = new FileInfo(path);
            loadedWriteTime = file.LastWriteTimeUtc;
            loadedLength = file.Length;
        }
    }
}
