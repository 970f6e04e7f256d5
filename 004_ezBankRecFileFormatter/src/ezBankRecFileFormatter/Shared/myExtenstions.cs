/*
 * Helpers shared by the config reader and the row pipeline. Some turn config XML into strings and
 * lists or reject missing tags; others trim, match, translate and date-parse source field values
 * for each output row. ToBankRecType rebuilds its lookup table from the Translations object on
 * every call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.Globalization;

using static ezBankRecFileFormatter.Descriptor;
using Common = TWO.Shared.Common;

namespace ezBankRecFileFormatter.Shared
{
    public static class myExtenstions
    {

        /// <summary>
        /// Set an empty string to zero
        /// </summary>
        public static string BlankToZero(this string parm)
        {

            // null or "" gives "0", but " " is returned unchanged because only null and empty are
            // tested.
            if (parm == null || string.IsNullOrEmpty(parm))
            {
                return "0";
            }

            return parm;

        }

        public static string ToBankRecType(this string parm, Translations tran)
        {

            //---------------------------------------------
            Dictionary<string, BankRecTypes> typeMap = new Dictionary<string, BankRecTypes>();

            // The lookup is rebuilt on every call, which means once per output row. Empty source
            // values are skipped. The same source value listed under two bank rec types makes
            // Dictionary.Add throw ArgumentException.
            foreach (var locTranslation in tran)
            {
                foreach (var locVal in locTranslation.Source)
                {
                    if (!string.IsNullOrEmpty(locVal))
                    {
                        typeMap.Add(locVal, locTranslation.BankRecType);
                    }

                }
            }
            //---------------------------------------------

            BankRecTypes result = BankRecTypes.DEP;
            // Matching is exact and case-sensitive, so a source type "chk" does not match a
            // configured "CHK". Unknown types throw with the value in the message, which stops
            // ParseFile.
            if (typeMap.TryGetValue(parm, out result))
            {
                return result.ToString();
            }
            else
            {
                throw new Exception(string.Format(Messages.ExceptionInvalidTranslateParm1, parm));
            }

        }

        /// <summary>
        /// Collects the trimmed text of the children named parm under each given element, in
        /// document order; no matches gives an empty list.
        /// </summary>
        public static List<string> ToList(this IEnumerable<XElement> eles, string parm)
        {

            List<string> tempList = new List<string>();
            foreach (var loc in eles.Elements(parm))
            {
                tempList.Add(loc.Value.Trim());
            }
            return tempList;

        }

        /// <summary>
        /// Returns the matching entry or null, and ResolveMapping only tests for null.
        /// SingleOrDefault throws InvalidOperationException if the list holds parm more than once.
        /// </summary>
        public static string TryParse(this List<string> list, string parm)
        {
            if (list.Contains(parm))
            {
                return list.Where(p => p == parm).SingleOrDefault();
            }
            else
            {
                return null;
            }

        }

        /// <summary>
        /// The third argument acts as a length, capped at what remains after start.
        /// "ABCDEFGH".Mid(0, 20) returns all 8 characters, and a 25-character value returns its
        /// first 20. Null or empty input is returned unchanged.
        /// </summary>
        public static string Mid(this string parm, int start, int end)
        {

            if (string.IsNullOrEmpty(parm))
            {
                return parm;
            }

            return parm.Substring(start, Math.Min(parm.Length - start, end));

        }

        /// <summary>
        /// Never returns true. A null element, or a missing attribute or child element of the
        /// requested kind, throws ArgumentException naming the tag; otherwise the method returns
        /// false.
        /// </summary>
        public static Boolean IsNull(this XElement ele, string tag, TagTypes tagType)
        {
            if (ele == null)
            {
                throw new ArgumentException(string.Format("{0} - {1}", Messages.ExceptionConfigFileMissingTag, tag));
            }
            if (tagType == TagTypes.Attribute)
            {
                if (ele.Attribute(tag) == null)
                {
                    throw new ArgumentException(string.Format("{0} - {1}", Messages.ExceptionConfigFileMissingTag, tag));
                }
            }
            if (tagType == TagTypes.Element)
            {
                if (ele.Element(tag) == null)
                {
                    throw new ArgumentException(string.Format("{0} - {1}", Messages.ExceptionConfigFileMissingTag, tag));
                }
            }
            return false;
        }
        public static DateTime ToDateTime(this string incommingDate, string incommingDateFormat)
        {
            DateTime dt;
            CultureInfo provider = new CultureInfo("en-us");

            // Formats without '-', '/' or '.' are parsed exactly with the invariant culture, and
            // any parse failure returns 1900-01-01. Formats with a separator are handed to
            // Common.ToDate instead.
            if (!incommingDateFormat.Contains("-") && !incommingDateFormat.Contains("/") && !incommingDateFormat.Contains("."))
            {
                dt = new DateTime(1900, 1, 1);
                if (!DateTime.TryParseExact(incommingDate, incommingDateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, out dt))
                {
                    dt = new DateTime(1900, 1, 1);
                }
                return dt;
            }
            return Common.ToDate(incommingDate, incommingDateFormat);
        }
    }
}
