/*
 * Carries the process settings and is constructed with defaults, so an instance is usable without
 * any XML.
 */
using System.Collections.Generic;

namespace TWO.EzBankRec.BAL
{
    public class ProcessSettings
    {
        /// <summary>
        /// The defaults are 30 seconds for commands, 5 days for deposit warnings and 15 for check
        /// warnings, and ProcessConfig falls back to them when elements are missing.
        /// </summary>
        public static int DefaultTiimeout { get { return 30; } }
        public static int DefaultDepositDaysWarning { get { return 5; } }
        public static int DefaultChecksDaysWarning { get { return 15; } }

        public ColumnSettings ColumnSettings { get; set; }
        public AutomatchSettings AutomatchSettings { get; set; }
        public Dictionary<string, CheckBookSettings> CheckbookSettings { get; set; }
        public OfxSettings OfxSettings { get; set; }

        public int DepositDaysWarning { get; set; }
        public int ChecksDaysWarning { get; set; }
        public int CheckDaysWarning { get; set; }
        /// <summary>
        /// Timeout for commands in seconds
        /// </summary>
        public int SqlTimeOut { get; set; }

        /// <summary>
        /// Generic automatching defaults to true here, as in GetGlobalAutomatchSettings; the column
        /// maps and checkbook dictionary start empty, and OfxSettings.Mappings stays null until
        /// GetOfxSettings sets it.
        /// </summary>
        public ProcessSettings()
        {
            this.ColumnSettings = new ColumnSettings(0, 0);
            this.AutomatchSettings = new AutomatchSettings() { UseGenericAutomatch = true };
            CheckbookSettings = new Dictionary<string, CheckBookSettings>();
            this.OfxSettings = new OfxSettings();

            DepositDaysWarning = DefaultDepositDaysWarning;
            ChecksDaysWarning = DefaultChecksDaysWarning;
            SqlTimeOut = DefaultTiimeout;
        }
    }
}
