/*
 * Writes diagnostic text through a file-bound trace listener, to a Windows event log whose source
 * is registered on first use, or as lines appended to a text file created when missing; LogTrace
 * changes the process-wide Trace listener list.
 */
using System;
using System.Diagnostics;
using System.IO;

#pragma warning disable 1591

namespace TWO.Logging

{
    /// <summary>
    /// logging class to create logging files.
    /// </summary>
    public static class Logging
    {
        public static void LogTrace(bool verbose, string debugLogFile)
        {
            if (verbose)
            {
                Trace.Listeners.Add(new TextWriterTraceListener(debugLogFile));
                Trace.AutoFlush = true;
                Trace.Indent();
            }
            // Debug shares its listener list with Trace, so in verbose mode this text lands in
            // debugLogFile; the call is only compiled when DEBUG is defined.
            Debug.WriteLine("message");
            if (verbose)
            {
                Trace.Unindent();
                Trace.Flush();
                // Close flushes and closes every registered listener, releasing the file.
                Trace.Close();
            }
        }
        public static void LogMessage(this EventLog appEventLog, string message, EventLogEntryType eventType = EventLogEntryType.Information, int eventID = 1000)
        {
            try
            {
                if (!EventLog.SourceExists(appEventLog.Source))
                {
                    EventLog.CreateEventSource(appEventLog.Source, appEventLog.Log);
                }
                appEventLog.WriteEntry(message, eventType, eventID);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public static void LogMessage(string debugFile, string message)
        {
            // GetDirectoryName is empty for a bare file name, which is then created in the working
            // directory.
            if (!string.IsNullOrEmpty(Path.GetDirectoryName(debugFile)) && !Directory.Exists(Path.GetDirectoryName(debugFile)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(debugFile));
            }
            if (!File.Exists(debugFile))
            {
                File.Create(debugFile).Close();
            }
            using (StreamWriter writer = new StreamWriter(debugFile, true))
            {
                // For message "start" the written line is "===>  start", with two spaces.
                writer.WriteLine(string.Format("{0} {1}", "===> ", message));
                writer.Close();
            }


        }
    }
}
