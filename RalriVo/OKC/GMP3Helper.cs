/*
 * Collects helper routines for pairing and talking with the payment recorder device: it reads
 * machine identifiers through WMI, builds version strings, generates Diffie-Hellman values,
 * derives key material with an HMAC-SHA256 expansion, and encrypts or decrypts message buffers
 * with AES-CBC using its own length-prefix padding. Encryption of outgoing messages flows from
 * EncryptMessageData through AesPad into AesEncrypt, using the key and IV held in
 * Config.CurrentOKCDet. Incoming data goes through AesDecrypt and then AesRemovePad. Certificate
 * checks read local certificate files, compare their MD5 prefix to fixed bytes and then run the
 * shared VerifyCertificate rules, turning unexpected errors into OKCException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Management;
using System.Diagnostics;
using System.Reflection;
using System.IO;
using System.Security.Cryptography;
using RalriVo.DiffieHellman;
using System.Security.Cryptography.X509Certificates;

namespace RalriVo.OKC
{
    internal class GMP3Helper
    {

        /// <summary>
        /// Uses the processorID of the first Win32_Processor instance only; the returned string is
        /// longer than the raw ID because a prefix built from its ends is added in front.
        /// </summary>
        internal static string GetCpuId()
        {
            string cpuId = string.Empty;
            ManagementClass mgmtC = new ManagementClass("win32_processor");
            ManagementObjectCollection mObjCol = mgmtC.GetInstances();
            foreach (ManagementObject MO in mObjCol)
            {
                cpuId = MO.Properties["processorID"].Value.ToString();
                break;
            }

            // The ID must have at least four characters, or Substring throws; for example
            // "ABCD1234EFGH5678" becomes "ABCD" + "5678" + "ABCD1234EFGH5678".
            cpuId = cpuId.Substring(0, 4) + cpuId.Substring(cpuId.Length - 4, 4) + cpuId;
            return cpuId;
        }

        /// <summary>
        /// Reads the UUID of the first Win32_ComputerSystemProduct instance and turns it into a
        /// code of at least 16 characters.
        /// </summary>
        internal static string GetMotherBoardId()
        {
            string mbid = string.Empty;
            ManagementClass mgmtC = new ManagementClass("win32_ComputerSystemProduct");
            ManagementObjectCollection moc = mgmtC.GetInstances();
            foreach (ManagementObject mo in moc)
            {
                mbid = mo.Properties["UUID"].Value.ToString();
                break;
            }
            // Dashes become '0' and then all leading zeros are removed, so "00-12" becomes "00012"
            // and then "12"; PadRight then gives "1233333333333333", while longer values are kept
            // whole.
            string mothercode = mbid.Replace("-", "0").TrimStart(new char[] { '0' });
            mothercode = mothercode.PadRight(16, '3');
            return mothercode;
        }

        internal static byte[] CreateRandomByteArray(int bytesCount)
        {
            RNGCryptoServiceProvider rnd = new RNGCryptoServiceProvider();
            byte[] arr = new byte[bytesCount];
            rnd.GetBytes(arr);
            return arr;
        }

        /// <summary>
        /// Builds a 32-byte block from the MD5 of RalriVo.dll and the first 16 bytes of
        /// vendorserial, then encrypts it. Because 32 bytes is two AES blocks, AesEncrypt accepts
        /// it without padding.
        /// </summary>
        internal static byte[] GeneratePairUniqueValue(byte [] vendorserial, byte [] key, byte [] iv)
        {
            byte[] data = new byte[32];
            data[0] = 0x11;

            // The path is relative, so it resolves against the process working directory.
            FileStream fs = File.OpenRead("RalriVo.dll");
            MD5 md5 = new MD5CryptoServiceProvider();
            byte[] fileMd5 = md5.ComputeHash(fs);
            fs.Close();

            // Bytes 0 to 15 receive the file hash, and bytes 16 to 31 receive the vendor serial,
            // which must be at least 16 bytes long.
            Array.Copy(fileMd5, 0,data, 0, 16);
            Array.Copy(vendorserial, 0, data, 16, 16);
            return AesEncrypt(key, iv, data ,32);
        }

        internal static string GetAppVersion(string path)
        {
            FileVersionInfo fileInfo = FileVersionInfo.GetVersionInfo(path);
            return fileInfo.FileMajorPart.ToString() + "." + fileInfo.FileMinorPart.ToString() + "." +
                fileInfo.FileBuildPart.ToString() + "." + fileInfo.FilePrivatePart.ToString() + ": " + (new FileInfo(path)).CreationTime.ToString("dd-MM-yyyy");
        }

        /// <summary>
        /// Combines the version of the assembly that holds TLVV.TLV with the version of the running
        /// executable, giving "GMP3:&lt;version&gt;;PC:&lt;version&gt;".
        /// </summary>
        internal static string GetDriverVersion()
        {
            string fileOS = Process.GetCurrentProcess().MainModule.FileName;
            string driverLocation = Assembly.GetAssembly(typeof(TLVV.TLV)).Location;
            return "GMP3:" + GetAppVersion(driverLocation) + ";PC:" + GetAppVersion(fileOS);
        }

        /// <summary>
        /// Computes g raised to exponent modulo prime with the DiffieHellman BigInteger type. It is
        /// used both for the public value and for the shared secret, depending on which g is
        /// passed.
        /// </summary>
        internal static byte[] CreateCryptogram(byte[] g , byte[] exponent,byte[] prime)
        {
            BigInteger number1 = new BigInteger(exponent);
            byte[] result = new byte[0];
            using (BigInteger number2 = new BigInteger(prime))
            {
                using (BigInteger number3 = new BigInteger(g))
                {
                    using (BigInteger number4 = number3.ModPow(number1, number2))
                    {
                        result = number4.GetBytes();
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Draws 256 random bytes until the resulting number lies strictly between 1 and prime, and
        /// returns it as a private exponent.
        /// </summary>
        internal static byte[] GenerateExp(byte[] prime)
        {
            BigInteger number;
            using (BigInteger number2 = new BigInteger(prime))
            {
                RNGCryptoServiceProvider generator = new RNGCryptoServiceProvider();
                byte[] buf = new byte[256];
                generator.GetBytes(buf);
                // Each rejected draw refills the same buffer, so the loop ends with the first
                // value in the range (1, prime).
                for (number = new BigInteger(buf); (number <= 1) || (number >=number2) ; number = new BigInteger(buf))
                {
                    generator.GetBytes(buf);
                }
            }

            return number.GetBytes();
        }

        /// <summary>
        /// Fills the caller's preallocated result buffer in place with an HMAC-SHA256 expansion of
        /// label and seed under secret. Its length sets how much output is made, and it returns
        /// false when label and seed do not fit.
        /// </summary>
        internal static bool TLS12_PRF_SHA256(byte[]  secret, byte []label, byte[] seed, ref byte[] result)
        {
            const int outputSize = 32;
            int seedLength = seed.Length;
            int resultLength = result.Length;
            byte[] input = new byte[4 * outputSize];
            byte[] hashOutput = new byte[outputSize];

            // The 128-byte work buffer keeps 32 bytes for the chained value, so label plus seed
            // may take at most 96 bytes.
            if (4*outputSize < outputSize + label.Length + seedLength)
                return false;

            int labelLength = label.Length;
            // Layout: bytes 0 to 31 hold the chained value A, followed directly by label and then
            // seed.
            label.CopyTo(input, outputSize);
            seed.CopyTo(input, outputSize + labelLength);
            int inputLength = labelLength + seedLength;
            using (HMACSHA256 hmac = new HMACSHA256(secret))
            {
                // A(1) = HMAC(label||seed); later rounds emit HMAC(A(i)||label||seed) and then
                // replace A with HMAC(A(i)).
                byte[] paramToHmac = hmac.ComputeHash(input, outputSize, inputLength);
                paramToHmac.CopyTo(input, 0);
                int resultIndex = 0;
                while (resultIndex < resultLength)
                {
                    byte[] hash = hmac.ComputeHash(input, 0, (outputSize + inputLength));
                    paramToHmac = hmac.ComputeHash(input, 0, outputSize);
                    paramToHmac.CopyTo(input, 0);
                    // The last partial block copies only the remainder: for a 48-byte result, the
                    // first round copies 32 bytes, and the second round sees 32+32 > 48 and copies
                    // 48 % 32 = 16 bytes.
                    int copyLength = resultIndex + outputSize > resultLength ? resultLength % outputSize : outputSize;
                    for (int i = 0; i < copyLength; i++)
                        result[resultIndex + i] = hash[i];
                    resultIndex += outputSize;
                }
            }

            return true;
        }

        /// <summary>
        /// Encrypts the first nDataLen bytes with AES-CBC and no padding, so nDataLen must be a
        /// multiple of the 16-byte block size. Key and IV lengths must also suit Rijndael.
        /// </summary>
        internal static byte[] AesEncrypt(byte[]  key, byte[]  iv, byte[] data, int nDataLen)
        {
            byte[] enc = null;
            using (RijndaelManaged myRijndael = new RijndaelManaged())
            {
                myRijndael.Key = key;
                myRijndael.IV = iv;

                myRijndael.Mode = CipherMode.CBC;
                myRijndael.Padding = PaddingMode.None;
                using (ICryptoTransform encryptor = myRijndael.CreateEncryptor(myRijndael.Key, myRijndael.IV))
                {
                    using (MemoryStream mOut = new MemoryStream())
                    {
                        using (CryptoStream csOut = new CryptoStream(mOut, encryptor, CryptoStreamMode.Write))
                        {
                            csOut.Write(data, 0, nDataLen);
                            // With PaddingMode.None, FlushFinalBlock throws a
                            // CryptographicException if the written length is not a whole number
                            // of blocks.
                            csOut.FlushFinalBlock();
                            enc = mOut.ToArray();
                        }
                    }
                }
            }
            return enc;
        }

        /// <summary>
        /// Puts the padding in front of the data rather than after it. Every pad byte holds the pad
        /// length, and the total is rounded up to a multiple of 32.
        /// </summary>
        internal static byte [] AesPad(byte [] data, int nLen)
        {
            // padLen is always 1 to 32: with nLen 20, padLen is 12, giving 32 bytes with bytes 0
            // to 11 set to 12; with nLen 32, padLen is 32, giving 64 bytes.
            int padLen = 32 - nLen%32;
            byte[] paddedData = new byte[nLen + padLen];
            for (int i = 0; i < padLen; i++)
                paddedData[i] = (byte)padLen;
            Array.Copy(data, 0, paddedData, padLen, nLen);
            return paddedData;
        }

        /// <summary>
        /// Reverses AesPad: it reads the pad length from byte 0 and returns the nLen - padlen bytes
        /// that follow the padding.
        /// </summary>
        internal static byte[] AesRemovePad(byte[] data, int nLen)
        {
            int padlen = (int)data[0];
            byte[] removedData = new byte[nLen - padlen];
            Array.Copy(data, padlen, removedData, 0, removedData.Length);
            return removedData;
        }

        /// <summary>
        /// Output length is always a multiple of 32, so the no-padding AES-CBC step accepts it.
        /// </summary>
        internal static byte [] EncryptMessageData(byte [] data, int nDataLen)
        {
           byte[] paddedData =  AesPad(data, nDataLen) ;
           return AesEncrypt(Config.CurrentOKCDet.KENC,Config.CurrentOKCDet.IV, paddedData, paddedData.Length);
        }

        /// <summary>
        /// Uses the same CBC and no-padding settings as AesEncrypt, so the input must be whole
        /// blocks. The output keeps the AesPad prefix, and callers remove it with AesRemovePad.
        /// </summary>
        internal static byte[] AesDecrypt(byte[] key, byte[] iv, byte[] encriptedData)
        {
            byte[] dec = new byte[1];
            using (RijndaelManaged myRijndael = new RijndaelManaged())
            {
                myRijndael.Key = key;
                myRijndael.IV = iv;
                myRijndael.Mode = CipherMode.CBC;
                myRijndael.Padding = PaddingMode.None;
                // Create a decrytor to perform the stream transform.
                using (ICryptoTransform decryptor = myRijndael.CreateDecryptor(myRijndael.Key, myRijndael.IV))
                {
                    // Create the streams used for decryption.
                    using (MemoryStream msDecrypt = new MemoryStream())
                    {
                        using (CryptoStream csDecrypt = new CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Write))
                        {
                            csDecrypt.Write(encriptedData, 0, encriptedData.Length);
                            csDecrypt.FlushFinalBlock();
                            dec = msDecrypt.ToArray();

                        }
                    }
                }
          }
            return dec;
        }

        /// <summary>
        /// Checks that bSokcA is an RSA SHA-256 signature over bCryptogramA, using the public key
        /// of the certificate in pubCert. Any parse, cast or verify exception yields false instead
        /// of being thrown.
        /// </summary>
        internal static bool  VerifyCryptogramA(byte[] bSokcA, byte[] bCryptogramA, byte[] pubCert)
        {
            try
            {
                 X509Certificate2 cert = new X509Certificate2(pubCert);
                 using (RSACryptoServiceProvider rsa = (RSACryptoServiceProvider)cert.PublicKey.Key)
                 {
                     if (!rsa.VerifyData(bCryptogramA, CryptoConfig.MapNameToOID("SHA256"), bSokcA))
                     {
                         return false;
                     }
                 }
            }
            catch (Exception)
            {
                return false;
            }
            return true;
        }


        /// <summary>
        /// Requires the issuer name to contain expectedIssuerContains and the key usage to include
        /// every bit of expectedFlag. When Config.VerifyCertDate is set, the certificate must also
        /// not be expired. A failed check throws OKCException with ER_OKCCertVerifyFail instead of
        /// returning false.
        /// </summary>
        internal static bool VerifyCertificate(X509Certificate2 cert, X509KeyUsageFlags expectedFlag, string expectedIssuerContains, string expectedSubjectContains, string expectedSerialNo)
        {
            // check issuername
            string iname = cert.IssuerName.Name;
            if (!iname.Contains(expectedIssuerContains))
                throw new OKCException(LocalErrors.ER_OKCCertVerifyFail, "Issuer Name Uygun Değil");

            string sname = cert.SubjectName.Name;

            // check keyusage
            X509KeyUsageFlags flag = X509KeyUsageFlags.None;
            // If there is no key-usage extension, flag stays None, so any non-empty expectedFlag
            // fails.
            for (int r = 0; r < cert.Extensions.Count; r++)
	        {
                X509Extension extension = cert.Extensions[r];
                if (extension is X509KeyUsageExtension)
	            {
                    flag = ((X509KeyUsageExtension) extension).KeyUsages;
                    break;
		        }
	        }
            if ((flag & expectedFlag) != expectedFlag)
                throw new OKCException(LocalErrors.ER_OKCCertVerifyFail, "Geçersiz Sertifika Key Kullanımı");

            DateTime expDate =  cert.NotAfter;
            if (Config.VerifyCertDate && expDate < System.DateTime.Now)
                throw new OKCException(LocalErrors.ER_OKCCertVerifyFail, "Sertifika Süresi Dolmuş");

            return true;
        }

        /// <summary>
        /// Parses the device certificate and requires digital-signature usage and the fixed issuer
        /// string. Format errors become OKCException, and OKCException from the checks is rethrown.
        /// </summary>
        internal static bool VerifyOKCCert(byte[] pubCert, string OKCSerialNo)
        {
            try
            {
                X509Certificate2 cert = new X509Certificate2(pubCert);

                if(!VerifyCertificate(cert,X509KeyUsageFlags.DigitalSignature, "CN=Odeme Kaydedici Cihaz Elektronik Sertifika Hizmet Saglayicisi-S1, C=TR", "CN=Odeme Kaydedici Cihaz Elektronik Sertifika Hizmet Saglayicisi-S1, C=TR",OKCSerialNo))
                    return false;
            }
            catch (OKCException okcex)
            {
                throw okcex;
            }
            catch (Exception)
            {
                throw new OKCException(LocalErrors.ER_OKCCertVerifyFail, "Geçersiz Sertifika Formatı ");
            }

            return true;
        }


        /// <summary>
        /// Validates the root certificate file in the working directory: the MD5 prefix must match,
        /// CRL-signing usage must be present, and the issuer must match.
        /// </summary>
        internal static bool VerifyRootCert()
        {
            // The read is outside the try block, so a missing or unreadable file raises its IO
            // exception directly rather than an OKCException.
            byte[] bytearr = File.ReadAllBytes("Kurumsal-s1.crt");
            try
            {
     
                FileStream fs = File.OpenRead("Kurumsal-s1.crt");
                MD5 md5 = new MD5CryptoServiceProvider();
                byte[] fileMd5 = md5.ComputeHash(fs);
                fs.Close();
                // Returns false unless the first four bytes of the file's MD5 equal the fixed
                // bytes here.
                if (!(fileMd5[0] == 0xB6 && fileMd5[1] == 0x64 && fileMd5[2] == 0x5C) || !(fileMd5[3] == 0x0B))
                    return false;

                X509Certificate2 cert = new X509Certificate2(bytearr);

                if (!VerifyCertificate(cert, X509KeyUsageFlags.CrlSign, "CN=KamuSM Kurumsal Kök Sertifika Hizmet Sağlayıcısı - Sürüm 1", "CN=KamuSM Kurumsal Kök Sertifika Hizmet Sağlayıcısı - Sürüm 1", null))
                    return false;
            }
            catch (OKCException okcex)
            {
                throw okcex;
            }
            catch (Exception)
            {
                throw new OKCException(LocalErrors.ER_OKCCertVerifyFail, "Geçersiz Kök Sertifika Formatı ");
            }

            return true;
        }

        /// <summary>
        /// Same sequence as VerifyRootCert for the intermediate certificate file, expecting the
        /// root's name as issuer.
        /// </summary>
        internal static bool VerifySubRootCert()
        {
            byte[] bytearr = File.ReadAllBytes("OKC-S1.cer");
            try
            {
                FileStream fs = File.OpenRead("OKC-S1.cer");
                MD5 md5 = new MD5CryptoServiceProvider();
                byte[] fileMd5 = md5.ComputeHash(fs);
                fs.Close();
                if (!(fileMd5[0] == 0x42 && fileMd5[1] == 0xA8 && fileMd5[2] == 0x26) || !(fileMd5[3] == 0x9A))
                    return false;
                
                X509Certificate2 cert = new X509Certificate2(bytearr);

                // check CA
                if (!VerifyCertificate(cert, X509KeyUsageFlags.CrlSign , "CN=KamuSM Kurumsal Kök Sertifika Hizmet Sağlayıcısı - Sürüm 1", "CN=Odeme Kaydedici Cihaz Elektronik Sertifika Hizmet Saglayicisi-S1",null))
                    return false;
            }
            catch (OKCException okcex)
            {
                throw okcex;
            }
            catch (Exception)
            {
                throw new OKCException(LocalErrors.ER_OKCCertVerifyFail, "Geçersiz Alt Kök Sertifika Formatı ");
            }

            return true;
        }

        /// <summary>
        /// Encrypts 32 bytes of 0xFF under key and iv; the 32-byte ciphertext serves as the key
        /// check value.
        /// </summary>
        internal static byte[] GetKCVKey(byte[] key, byte[] iv)
        {
            byte[] dataBuf = new byte[32];
            for (int i = 0; i < 32; i++)
                dataBuf[i] = 0xFF;

            return AesEncrypt(key, iv , dataBuf, dataBuf.Length);
        }
    }
}
