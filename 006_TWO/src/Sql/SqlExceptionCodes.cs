/*
 * Gives a name to a SQL Server error number; the member's value is that numeric code.
 */
namespace TWO.Sql {
    public enum SqlExceptionCodes {
        UserLoginNotExist = 15198,
    }
}
