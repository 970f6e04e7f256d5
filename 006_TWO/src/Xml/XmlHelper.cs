/*
 * Reads trimmed child element text from LINQ to XML trees, and cleans strings by dropping
 * characters XmlConvert rejects and escaping ampersands and quote characters as entities.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;

namespace TWO.Xml
{
    public static class XmlHelper
    {
        /// <summary>
        /// Get element value based on path object/value.
        /// </summary>
        public static string XmlGetElementValue(this XDocument xdoc, string parent, string parm)
        {
            if (string.IsNullOrEmpty(parent) || string.IsNullOrEmpty(parm) || xdoc == null)
            {
                throw new ArgumentException(Messages.ExceptionArgument);
            }

            // Descendants matches parent elements at any depth; if several parm children exist
            // across them, SingleOrDefault throws InvalidOperationException instead of choosing
            // one.
            if (xdoc.Descendants(parent).Elements(parm).SingleOrDefault() == null)
            { return string.Empty; }
            return xdoc.Descendants(parent).Elements(parm).SingleOrDefault().Value.Trim();

        }
        /// <summary>
        /// Get element value.
        /// </summary>
        public static string XmlGetElementValue(this XElement xele, string parm)
        {
            if (string.IsNullOrEmpty(parm) || xele == null)
            {
                throw new ArgumentException(Messages.ExceptionArgument);
            }

            if (xele.Elements(parm).SingleOrDefault() == null)
            { return string.Empty; }
            return xele.Elements(parm).SingleOrDefault().Value.Trim();
        }

        private static readonly Dictionary<char, string> Entities = new Dictionary<char, string>
        {
            { '&', "&amp;" },
            { '"', "&quot;" },
            { '\'', "&apos;" }
        };

        [Description("Used to replace special chars with the proper xml encoding.  Currently only handles &, quotes and back slash.  .net 4 compatible ")]
        public static string RemoveInvalidXmlChars(this string text)
        {
            // Characters failing IsXmlChar, such as U+0001, are removed before any entity is
            // substituted.
            var validXmlChars = text.Where(ch => XmlConvert.IsXmlChar(ch)).ToArray();
            string value = new string(validXmlChars);
            foreach (var entity in Entities)
            {
                var indexOfEntityKey = value.IndexOf(entity.Key);
                if (indexOfEntityKey >= 0)
                {
                    // Replacement is skipped only when the character's first occurrence is where
                    // its entity first appears, which only '&' opening an existing "&amp;" can
                    // satisfy; so "a & b" becomes "a &amp; b", while "&amp; x & y" is returned
                    // with its bare '&' unchanged.
                    int indexOfEntityValue = value.IndexOf(entity.Value);
                    if (indexOfEntityValue != indexOfEntityKey)
                    {
                        value = value.Replace(entity.Key.ToString(), entity.Value);
                    }
                };
            }
            return value;
        }

    }
}
