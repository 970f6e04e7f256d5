using System;
using System.IO;
using System.Reflection;

namespace TWO.Logging {
    /// <summary>
    /// The program's log: each line goes through Logging.LogMessage into LogFile
    /// (by default &lt;temp&gt;/&lt;program name&gt;.log).
    /// </summary>
    public static class Logger {
        public static string LogFile { get; set; } =
            Path.Combine(Path.GetTempPath(), (Assembly.GetEntryAssembly()?.GetName().Name ?? "TWO") + ".log");

        /// <summary>Verbose logging wanted by the caller (handed on to the posting step).</summary>
        public static bool Debug { get; set; }

        public static void WriteLine(string message) {
            Logging.LogMessage(LogFile, string.Format("{0:yyyy-MM-dd HH:mm:ss} {1}", DateTime.Now, message));
        }

        public static void WriteLine(string format, params object[] args) {
            WriteLine(string.Format(format, args));
        }

        public static void WriteLineException(Exception ex) {
            WriteLine(ex.ToString());
        }
    }
}
