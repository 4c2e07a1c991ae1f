// Stand-in for System.Management (WMI), which Mono does not implement. Only what SPICS's frmSplash
// calls: a ManagementScope, an ObjectQuery "SELECT * FROM Win32_Process [WHERE Name='x']",
// ManagementObjectSearcher.Get() and each ManagementObject's properties (Name, ProcessId,
// CommandLine) and InvokeMethod("GetOwner", {user, domain}). The answers come from this machine's
// processes in /proc. A program run by Mono is named after its .exe (mono SPICS.exe -> "SPICS.exe"),
// as Process.ProcessName names it; other processes by their command (comm).
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class ManagementScope
    {
        public ManagementScope(string path) { Path = path; }
        /// <summary>
        /// Path is a plain string here, where System.Management gives a ManagementPath.
        /// </summary>
        public string Path { get; }
        public bool IsConnected { get; private set; }
        /// <summary>
        /// Connect only raises the flag and reaches no WMI namespace.
        /// </summary>
        public void Connect() { IsConnected = true; }
    }

    public class ObjectQuery
    {
        public ObjectQuery(string queryString) { QueryString = queryString; }
        public string QueryString { get; }
    }

    public class ManagementObjectSearcher
    {
        readonly ObjectQuery query;

        /// <summary>
        /// The scope is ignored: every query reads this machine's /proc, whatever namespace the
        /// scope names.
        /// </summary>
        public ManagementObjectSearcher(ManagementScope scope, ObjectQuery query) { this.query = query; }

        public ManagementObjectCollection Get()
        {
            var m = Regex.Match(query.QueryString,
                @"^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*'((?:[^']|'')*)')?\s*$", RegexOptions.IgnoreCase);
            if (!m.Success || !m.Groups[1].Value.Equals("Win32_Process", StringComparison.OrdinalIgnoreCase))
                throw new ManagementException("Invalid query");
            var list = new List<ManagementObject>();
            foreach (var dir in Directory.GetDirectories("/proc"))
            {
                int pid;
                if (!int.TryParse(System.IO.Path.GetFileName(dir), out pid)) continue;
                var p = ManagementObject.FromProc(pid);
                if (p == null) continue;
                if (m.Groups[2].Success)
                {
                    var value = p[m.Groups[2].Value];
                    if (value == null || !string.Equals(value.ToString(), m.Groups[3].Value.Replace("''", "'"), StringComparison.OrdinalIgnoreCase))
                        continue;
                }
                list.Add(p);
            }
            return new ManagementObjectCollection(list);
        }
    }

    public class ManagementObjectCollection : IEnumerable, IDisposable
    {
        readonly List<ManagementObject> items;
        internal ManagementObjectCollection(List<ManagementObject> items) { this.items = items; }
        public int Count => items.Count;
        public IEnumerator GetEnumerator() => items.GetEnumerator();
        public void Dispose() { }
    }

    public class ManagementException : SystemException
    {
        public ManagementException(string message) : base(message) { }
    }

    public class ManagementObject : IDisposable
    {
        readonly Dictionary<string, object> props = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        int uid = -1;

        internal static ManagementObject FromProc(int pid)
        {
            try
            {
                var dir = "/proc/" + pid + "/";
                var args = File.ReadAllText(dir + "cmdline").Split(new[] { '\0' }, StringSplitOptions.RemoveEmptyEntries);
                var name = File.ReadAllText(dir + "comm").Trim();
                if (args.Length > 0 && System.IO.Path.GetFileName(args[0]).StartsWith("mono", StringComparison.Ordinal))
                    foreach (var a in args)
                        if (a.EndsWith(".exe", StringComparison.OrdinalIgnoreCase)) { name = System.IO.Path.GetFileName(a); break; }
                var o = new ManagementObject();
                o.props["Name"] = name;
                o.props["Caption"] = name;
                o.props["ProcessId"] = (uint)pid;
                o.props["CommandLine"] = string.Join(" ", args);
                foreach (var line in File.ReadAllLines(dir + "status"))
                    if (line.StartsWith("Uid:", StringComparison.Ordinal))
                        o.uid = int.Parse(line.Split(new[] { '\t', ' ' }, StringSplitOptions.RemoveEmptyEntries)[1]);
                return o;
            }
            catch (IOException) { return null; }
            catch (UnauthorizedAccessException) { return null; }
        }

        /// <summary>
        /// Only Name, Caption, ProcessId and CommandLine are filled in. Any other name gives null
        /// here, whereas System.Management throws a ManagementException for a property the class
        /// does not have.
        /// </summary>
        public object this[string propertyName] => props.TryGetValue(propertyName, out var v) ? v : null;

        // GetOwner: args(0) = user, args(1) = domain (as far as the array reaches); returns 0 on success.
        public object InvokeMethod(string methodName, object[] args)
        {
            if (!string.Equals(methodName, "GetOwner", StringComparison.OrdinalIgnoreCase))
                throw new ManagementException("Method not found: " + methodName);
            var user = UserName(uid);
            if (user == null) return 2u;
            if (args != null && args.Length > 0) args[0] = user;
            if (args != null && args.Length > 1) args[1] = Environment.UserDomainName;
            return 0u;
        }

        static string UserName(int uid)
        {
            if (uid < 0) return null;
            foreach (var line in File.ReadAllLines("/etc/passwd"))
            {
                var f = line.Split(':');
                if (f.Length > 2 && f[2] == uid.ToString()) return f[0];
            }
            return uid.ToString();
        }

        public void Dispose() { }
    }
}
