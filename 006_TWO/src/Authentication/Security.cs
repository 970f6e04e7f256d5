/*
 * Moves passwords between plain strings, SecureString and Base64 text of DPAPI-protected UTF-16
 * bytes. ReturnEncryptedPassword and ReturnDecryptedPassword undo each other, and both pass
 * through the two conversion extensions.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Cryptography;
using System.Text;

namespace TWO.Authentication {
    /// <summary>
    /// SecureString conversions, and password encryption for config files: the data-protection API
    /// for the current user, so only the user who wrote a value can read it back.
    /// </summary>
    public static class Security {
        public static SecureString ConvertToSecureString(this string value) {
            var secure = new SecureString();
            // A null string gives an empty, read-only SecureString instead of an exception.
            foreach (char c in value ?? string.Empty) secure.AppendChar(c);
            secure.MakeReadOnly();
            return secure;
        }

        public static string ConvertToUnsecureString(this SecureString secure) {
            if (secure == null) return string.Empty;
            IntPtr ptr = IntPtr.Zero;
            try {
                // The unmanaged copy is zeroed and freed in the finally block, even when reading
                // it throws.
                ptr = Marshal.SecureStringToGlobalAllocUnicode(secure);
                return Marshal.PtrToStringUni(ptr);
            }
            finally {
                Marshal.ZeroFreeGlobalAllocUnicode(ptr);
            }
        }

        public static string ReturnEncryptedPassword(SecureString password) {
            // A null password is encrypted as empty text, because the extension returns "" for a
            // null SecureString.
            byte[] data = Encoding.Unicode.GetBytes(password.ConvertToUnsecureString());
            return Convert.ToBase64String(ProtectedData.Protect(data, null, DataProtectionScope.CurrentUser));
        }

        public static SecureString ReturnDecryptedPassword(string encrypted) {
            if (string.IsNullOrEmpty(encrypted)) return ConvertToSecureString(string.Empty);
            // Text that is not valid Base64 throws FormatException. Data protected under another
            // Windows user fails to unprotect with a CryptographicException.
            byte[] data = ProtectedData.Unprotect(Convert.FromBase64String(encrypted), null, DataProtectionScope.CurrentUser);
            return Encoding.Unicode.GetString(data).ConvertToSecureString();
        }
    }
}
