/*
 * Holds one flag choosing whether generic automatching is used.
 */
namespace TWO.EzBankRec.BAL
{
    public class AutomatchSettings
    {
        public bool UseGenericAutomatch { get; set; }
    }
}
