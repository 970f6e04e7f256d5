/*
 * Carries the inputs for one conversion run, namely paths, delimiters and the header and append
 * flags, plus a RecordsProcessed counter that ParseFile increments.
 */
using TWO.Xml;

namespace ezBankRecFileFormatter
{
    public class ProcessorInfo
    {

        /// <summary>
        /// Holds all the configuration information.
        /// </summary>
        public ConfigFileInfo ConfigInfo { get; set; }


        public string SourceFile { get; set; }
        public string DestFile { get; set; }

        public string[] Delimiter { get; set; }

        public bool HeaderIncluded { get; set; }
        public bool AppendFile { get; set; }
        
        public int RecordsProcessed { get; set; }
    }

}
