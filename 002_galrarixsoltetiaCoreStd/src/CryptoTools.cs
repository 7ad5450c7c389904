/*
 * Encrypts and decrypts text with DES, using the key held in the key field and a fixed IV, and
 * exchanges ciphertext as Base64; it also hashes text to a hex SHA-1 digest. The public
 * EncryptString and decryptString only pass the key field on to the private Encrypt and Decrypt.
 * Both of those return the exception message as their result when anything inside their try fails,
 * so the result is a string in either case.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace galrarix.soltetia.CoreStd
{
    public class CryptoTools
    {
        /// <summary>
        /// Only its first eight characters are used, UTF-8 encoded, as the DES key; a shorter value
        /// makes Substring throw, and the message is returned as the result.
        /// </summary>
        protected string key = "CHANGEME";

        public CryptoTools() { }

        public string EncryptString(string strtext)
        {
            return this.Encrypt(strtext, this.key);
        }

        public string decryptString(string strtext)
        {
            return this.Decrypt(strtext,this.key);
        }

        private string Encrypt(string strText, string strEncrKey)
        {
            byte[] byKey = null;
            byte[] IV = { 0x12, 0x34, 0x56, 0x78, 0x90, 0xAB, 0xCD, 0xEF };

            try
            {
                byKey = Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8));
                DESCryptoServiceProvider des = new DESCryptoServiceProvider();
                byte[] inputByteArray = Encoding.UTF8.GetBytes(strText);
                MemoryStream ms = new MemoryStream();
                CryptoStream cs = new CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write);
                cs.Write(inputByteArray, 0, inputByteArray.Length);
                // FlushFinalBlock writes the last padded block; without it the output would lack
                // its final bytes.
                cs.FlushFinalBlock();
                return Convert.ToBase64String(ms.ToArray());
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        private string Decrypt(string strText, string sDecrKey)
        {
            byte[] byKey = null;
            byte[] IV = { 0x12, 0x34, 0x56, 0x78, 0x90, 0xAB, 0xCD, 0xEF };
            // This runs outside the try, so a null strText throws instead of returning a message.
            byte[] inputByteArray = new byte[strText.Length];
            
            try
            {
                byKey = Encoding.UTF8.GetBytes(sDecrKey.Substring(0, 8));
                DESCryptoServiceProvider des = new DESCryptoServiceProvider();
                inputByteArray = Convert.FromBase64String(strText);
                MemoryStream ms = new MemoryStream();
                CryptoStream cs = new CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write);
                cs.Write(inputByteArray, 0, inputByteArray.Length);
                cs.FlushFinalBlock();
                System.Text.Encoding encoding = System.Text.Encoding.UTF8;
                return encoding.GetString(ms.ToArray());
            }
            catch (Exception e)
            {
                return e.Message;
            }
        }

        /// <summary>
        /// Null and empty input both hash the empty string; ASCIIEncoding turns characters outside
        /// ASCII into '?', and the digest comes back as 40 lowercase hex characters without dashes.
        /// </summary>
        public string EncodeSHA1(string _value)
        {
            SHA1 sha1 = SHA1.Create();
            ASCIIEncoding ascii = new ASCIIEncoding();
            byte[] stream = null;
            if (string.IsNullOrEmpty(_value))
            {
                _value = "";
            }
            stream = ascii.GetBytes(_value);
            if (null != stream)
            {
                stream = sha1.ComputeHash(stream);
            }
            return BitConverter.ToString(stream).ToLower().Replace("-", "");
        }

    }
}
