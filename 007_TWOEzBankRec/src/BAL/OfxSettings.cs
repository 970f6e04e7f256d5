/*
 * Holds OFX import type mappings from source type to destination type.
 */
using System.Collections.Generic;

namespace TWO.EzBankRec.BAL
{
    public class OfxSettings
    {
        public Dictionary<string,string> Mappings { get; set; }
    }
}
