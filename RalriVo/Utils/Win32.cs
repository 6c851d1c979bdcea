/*
 * Declares P/Invoke entry points in crypt32.dll for encoding an X.500 name, creating a self-signed
 * certificate and freeing a certificate context. SetLastError lets callers read the Win32 error
 * with Marshal.GetLastWin32Error after a failed call.
 */
using System;
using System.Security.Cryptography;
using System.Runtime.InteropServices;

namespace RalriVo.Utils
{
    class Win32
    {
        /// <summary>
        /// Returns a certificate context pointer, or IntPtr.Zero on failure. The name blob and key
        /// provider info are passed by reference as the native pointers.
        /// </summary>
        [DllImport("crypt32.dll", SetLastError = true)]
        public static extern IntPtr CertCreateSelfSignCertificate(
            IntPtr hProv,
            ref CERT_NAME_BLOB pSubjectIssuerBlob,
            UInt32 dwFlagsm,
            ref CRYPT_KEY_PROV_INFO pKeyProvInfo,
            IntPtr
            pSignatureAlgorithm,
            IntPtr pStartTime,
            IntPtr pEndTime,
            IntPtr other);

        [DllImport("crypt32.dll", SetLastError = true)]
        public static extern bool CertStrToName(
                    UInt32 dwCertEncodingType,
                    string pszX500,
                    UInt32 dwStrType,
                    IntPtr pvReserved,
                    [In, Out] byte[] pbEncoded,
                    ref UInt32 pcbEncoded,
                    IntPtr other);

        [DllImport("crypt32.dll", SetLastError = true)]
        public static extern bool CertFreeCertificateContext(IntPtr hCertStore);

    }
}
