/*
 * The flag values are distinct powers of two, so several can be OR-ed together.
 */
namespace TWO.SMTP {
    #region MoveFileFlags
    internal enum MoveFileFlags {
        MovefileReplace_existing = 0x00000001,
        Movefile_copy_allowed = 0x00000002,
        Movefile_delay_until_reboot = 0x00000004,
        Movefile_write_through = 0x00000008,
    }
    #endregion
}
