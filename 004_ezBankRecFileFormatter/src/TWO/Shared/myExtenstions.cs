/*
 * Extension helpers for strings and XML. They turn blank text into "0", map raw codes to bank-rec
 * type names through a translation table, gather trimmed child element values and take
 * length-capped substrings. Each call stands alone, with no shared state.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.Windows.Forms;
using TWO.Common;


namespace TWO.Shared
{
    public static class myExtenstions
    {
        /// <summary>
        /// Only null or empty counts as blank, so whitespace such as " " comes back unchanged.
        /// </summary>
        public static String BlankToZero(this string parm)
        {
            if ((parm == null) ||
                (string.IsNullOrEmpty(parm)))
            {
                return "0";
            }
            return parm;
        }

        public static string ToBankRecType(this string parm, ezBankRecFileFormatter.Translations tran)
        {
            // The lookup is rebuilt on every call, and a source code listed twice makes Add throw.
            // A code with no match is returned as given.
            var codeLookup = new Dictionary<string, ezBankRecFileFormatter.BankRecTypes>();
            foreach (var item in tran)
            {
                foreach (var src in item.Source)
                {
                    if (!string.IsNullOrEmpty(src))
                    {
                        codeLookup.Add(src, item.BankRecType);
                    }
                }
            }

            var result = ezBankRecFileFormatter.BankRecTypes.DEP;
            if (!codeLookup.TryGetValue(parm, out result))
            {
                return parm;
            }

            return result.ToString();
        }

        public static List<string> ToList(this IEnumerable<XElement> eles, string parm)
        {
            var values = new List<string>();
            // Only direct children with that name are read, in document order.
            foreach (var element in eles.Elements(parm))
            {
                values.Add(element.Value.Trim());
            }

            return values;
        }

        public static string TryParse(this List<string> list, string parm)
        {
            if (list.Contains(parm))
            {
                // This returns parm itself, or null when it is absent. Duplicates in the list make
                // SingleOrDefault throw.
                return list.Where(p => p == parm).SingleOrDefault();
            }
            return null;
        }

        public static string Mid(this string parm, int start, int end)
        {
            if (string.IsNullOrEmpty(parm))
            {
                return parm;
            }
            // end acts as a maximum length, not an end index: "abcdef".Mid(2, 10) takes min(6-2,
            // 10) = 4 characters, giving "cdef".
            return parm.Substring(start, Math.Min(parm.Length - start, end));
        }
    }
}
