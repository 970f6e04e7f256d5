/*
 * Holds a per-checkbook flag choosing whether generic automatching is used for that checkbook.
 */
namespace TWO.EzBankRec.BAL
{
    public class CheckBookSettings
    {
        public bool UseGenericAutomatch { get; set; }
    }
}
