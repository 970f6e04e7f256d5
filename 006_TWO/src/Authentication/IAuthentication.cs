/*
 * Declares two COM-visible contracts, each pinned to a fixed interface GUID and per-member DispIds
 * so late-bound COM clients bind by number rather than by name. The first covers conversions
 * between SecureString and plain strings, password and key handling, and registration keys. The
 * second exposes plain-string counterparts of the site name and key.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace TWO.Authentication {
    /// <summary>
    /// Changing this GUID or any DispId below breaks COM clients already bound to the old values.
    /// </summary>
    [Guid("ADBD7D2E-64FA-4746-B36C-B086D4DCC13B")]
    [ComVisible(true)]
    public interface IAuthentication {
        [DispId(1)]
        string ConvertToUnsecuredString(SecureString securePassword);

        [DispId(2)]
        SecureString ConvertToSecureString(string password);

        [DispId(3)]
        string ReturnEncryptedPassword(SecureString unencryptedPassword);

        [DispId(4)]
        SecureString ReturnDecryptedPassword(string password);

        [DispId(5)]
        SecureString ReturnGPConnKey(SecureString password);

        [DispId(6)]
        SecureString SiteName { get; set; }

        [DispId(7)]
        SecureString DravonixKey { get; set; }

        [DispId(8)]
        string CreateRegKey();

        [DispId(9)]
        string DecriptRegKey(string regKey);

        [DispId(10)]
        string HelpVersion();
    }

    [Guid("7D6CEE1D-E387-4FB2-9FC2-48CBB9657225")]
    [ComVisible(true)]
    public interface IAuthenticationDex {
        [DispId(1)]
        string SiteNameString { get; set; }

        [DispId(2)]
        string DravonixKeyString { get; set; }

        [DispId(3)]
        string CreateRegKey();

    }

}
