/*
 * Builds a ProcessSettings from a configuration XDocument by having GetProcessSettings call each
 * reader in turn. Each reader inspects one section under the root element and falls back to a
 * default value or an empty collection when that section is absent. The readers share no state,
 * only read the document, and can be called on their own in any order. The collection readers add
 * entries with Dictionary.Add, so a repeated key in the XML throws ArgumentException.
 */
using System;
using System.Xml.Linq;
using TWO.Shared;
using TWO.EzBankRec.Descriptor;
using System.Collections.Generic;

namespace TWO.EzBankRec.BAL
{
    public static class ProcessConfig
    {
        public static ProcessSettings GetProcessSettings(XDocument xdoc)
        {
            ProcessSettings processSettings = new ProcessSettings();
            processSettings.AutomatchSettings = GetGlobalAutomatchSettings(xdoc);
            processSettings.CheckbookSettings = GetCheckBookSettings(xdoc);
            processSettings.ColumnSettings = GetColumnSettings(xdoc);
            processSettings.OfxSettings = GetOfxSettings(xdoc);
            processSettings.DepositDaysWarning = GetDaysWarning(xdoc,TrxTypes.Deposits);
            processSettings.CheckDaysWarning = GetDaysWarning(xdoc, TrxTypes.Checks);
            processSettings.SqlTimeOut = GetSqlTimeout(xdoc);
            return processSettings;
        }


        /// <summary>
        /// Returns true when UseGenericMatching is absent, so generic matching is on by default;
        /// the Automatching element itself is read without a null check and must exist.
        /// </summary>
        public static AutomatchSettings GetGlobalAutomatchSettings(XDocument xdoc)
        {
            AutomatchSettings settings = new AutomatchSettings();
            if (xdoc.Root.Element("Automatching").Element("UseGenericMatching") != null)
            {
                // Only the exact text "1" turns it on, so "true" or " 1" leave it false.
                if (xdoc.Root.Element("Automatching").Element("UseGenericMatching").Value == "1")
                    settings.UseGenericAutomatch = true;
                else
                    settings.UseGenericAutomatch = false;
            }
            else
            {
                settings.UseGenericAutomatch = true;
            }
            return settings;
        }

        /// <summary>
        /// Maps each checkbook ID to its own automatch flag, and with no CheckBookSettings section
        /// the result is an empty dictionary.
        /// </summary>
        public static Dictionary<string, CheckBookSettings> GetCheckBookSettings(XDocument xdoc)
        {
            Dictionary<string, CheckBookSettings> settings = new Dictionary<string, CheckBookSettings>();
            if (xdoc.Root.Element("CheckBookSettings") != null)
            {
                IEnumerable<XNode> checkBooks = xdoc.Root.Element("CheckBookSettings").Nodes();
                // Every child node is cast to XElement, and each one needs an ID attribute and a
                // GenericAutoMatch child.
                foreach (XElement el in checkBooks)
                {
                    // IDs are trimmed and uppercased, so " abc " and "ABC" become the same key and
                    // the second Add throws.
                    settings.Add(el.Attribute("ID").Value.ToUpper().Trim(),
                                    new CheckBookSettings()
                                    {
                                        UseGenericAutomatch = el.Element("GenericAutoMatch").Value.ToBool()
                                    });
                }
            }
            return settings;
        }

        /// <summary>
        /// Starts from empty maps rather than -1 presets, so only columns listed in the XML get
        /// entries; the GP and bank lists are read independently and either may be missing.
        /// </summary>
        public static ColumnSettings GetColumnSettings(XDocument xdoc)
        {
            ColumnSettings settings = new ColumnSettings(0, 0);

            if (xdoc.Root.Element("ColumnSettings") != null && xdoc.Root.Element("ColumnSettings").Element("GPColumns") != null)
            {
                IEnumerable<XNode> GPColumns = xdoc.Root.Element("ColumnSettings").Element("GPColumns").Nodes();
                // Each element's text is the column number and its Size attribute is the size, so
                // a number listed twice makes Add throw.
                foreach (XElement el in GPColumns)
                    settings.GPColumnSizes.Add(el.Value.ToShort(), el.Attribute("Size").Value.ToShort());
            }

            if (xdoc.Root.Element("ColumnSettings") != null && xdoc.Root.Element("ColumnSettings").Element("BankColumns") != null)
            {
                IEnumerable<XNode> bankColumns = xdoc.Root.Element("ColumnSettings").Element("BankColumns").Nodes();
                foreach (XElement el in bankColumns)
                    settings.BankColumnSizes.Add(el.Value.ToShort(), el.Attribute("Size").Value.ToShort());
            }
            return settings;
        }


        /// <summary>
        /// Mappings is always set, to an empty dictionary unless Ofx, ImportSettings and
        /// TypeMappings all exist.
        /// </summary>
        public static OfxSettings GetOfxSettings(XDocument xdoc)
        {
            OfxSettings settings = new OfxSettings();
            Dictionary<string, string> mappings = new Dictionary<string, string>();
            if (xdoc.Root.Element("Ofx") != null
                && xdoc.Root.Element("Ofx").Element("ImportSettings") != null
                    && xdoc.Root.Element("Ofx").Element("ImportSettings").Element("TypeMappings") != null)
            {
                IEnumerable<XNode> typeMappings = xdoc.Root.Element("Ofx").Element("ImportSettings").Element("TypeMappings").Nodes();
                // Both attributes are trimmed, and a repeated SourceType makes Add throw.
                foreach (XElement el in typeMappings)
                    mappings.Add(el.Attribute("SourceType").Value.Trim(), el.Attribute("DestinationType").Value.Trim());
            }
            settings.Mappings = mappings;
            return settings;
        }

        public static int GetDaysWarning(XDocument xdoc, TrxTypes trxType)
        {
            // Only Checks picks the checks default of 15; any other value, including a cast value
            // outside the enum, starts at the deposit default of 5 and leaves through the default
            // case unchanged.
            int DaysWarning = trxType == TrxTypes.Checks ? ProcessSettings.DefaultChecksDaysWarning : ProcessSettings.DefaultDepositDaysWarning;
            XElement DateMatchingNode = xdoc.Root.Element(Messages.TagDateMatching);
            if (DateMatchingNode != null)
            {
                switch (trxType)
                {
                    case TrxTypes.Deposits:
                        // If Deposits exists, its DaysWarningDayCount child must exist too, while
                        // an absent Deposits or DateMatching keeps the default.
                        if (DateMatchingNode.Element(Messages.TagDeposits) != null)
                            DaysWarning = DateMatchingNode.Element(Messages.TagDeposits).Element(Messages.TagDaysWarning).Value.ToInt();
                        break;
                    case TrxTypes.Checks:
                        if (DateMatchingNode.Element(Messages.TagChecks) != null)
                            DaysWarning = DateMatchingNode.Element(Messages.TagChecks).Element(Messages.TagDaysWarning).Value.ToInt();
                        break;
                    default:
                        break;
                }
            }

            return DaysWarning;
        }


        /// <summary>
        /// Reads Connection/Timeout in seconds, and if either element is missing the result is the
        /// 30-second default.
        /// </summary>
        public static int GetSqlTimeout(XDocument xdoc)
        {
            //we are granting a 30 second default timeout for any command
            int defaultTimeOut = ProcessSettings.DefaultTiimeout;
            XElement databaseConfiguration = xdoc.Root.Element(Messages.TagConnection);
            if (databaseConfiguration != null)
            {
                if (databaseConfiguration.Element(Messages.TagTimeout) != null)
                {
                    defaultTimeOut = databaseConfiguration.Element(Messages.TagTimeout).Value.ToInt();
                }
            }
            return defaultTimeOut;
        }
    }

}
