using System.ComponentModel;

namespace TWO.EzBankRec.Descriptor
{
    /// <summary>
    /// The GP list's restriction (its filter's second choice): None shows every type; Unlinked
    /// shows only lines not yet linked to a bank line. Lists show the Description.
    /// </summary>
    public enum RestrictionGPTypes
    {
        [Description("None")] None = 0,
        [Description("Unlinked")] Unlinked = 1
    }

    /// <summary>
    /// The bank list's filter (DDLBankFilter): All, Unlinked, or else a bank type code (DEP, CHK …).
    /// </summary>
    public enum RestrictionBankTypes
    {
        [Description("All")] All = 0,
        [Description("Unlinked")] Unlinked = 1
    }
}
