/*
 * Wraps AES encryption of UTF-8 text into Base64 and back. The key-and-vector overloads use the
 * default Aes mode with the given vector as IV. Their string forms only encode or decode and then
 * delegate to the byte forms. The key-only overloads switch to ECB with PKCS7 padding and need no
 * vector. Every overload turns key text into 32 bytes the same way, so output decrypts only with
 * the matching overload family and the same key. Cipher failures come back as null rather than as
 * exceptions.
 */
using System;
using System.Text;
using System.IO;
using System.Security.Cryptography;

namespace HealthCare.Services
{
    public  class  EncryptProvider
    {
        public EncryptProvider() { }

        public static string AESEncrypt(string data, string key, string vector)
        {
            Check.Argument.IsNotEmpty(data, nameof(data));
            Check.Argument.IsNotEmpty(key, nameof(key));
            // The guards take 32 as both bounds for the key length and 16 as both bounds for the
            // vector length, which fits the 256-bit key and 128-bit block used below.
            Check.Argument.IsNotOutOfRange(key.Length, 32, 32, nameof(key));
            Check.Argument.IsNotEmpty(vector, nameof(vector));
            Check.Argument.IsNotOutOfRange(vector.Length, 16, 16, nameof(vector));
            var encrypted = AESEncrypt(Encoding.UTF8.GetBytes(data), key, vector);
            // Null here means the byte overload caught a cipher error.
            if (encrypted == null)
                return null;

            return Convert.ToBase64String(encrypted);
        }
        public static byte[] AESEncrypt(byte[] data, string key, string vector)
        {
            Check.Argument.IsNotEmpty(data, nameof(data));
            Check.Argument.IsNotEmpty(key, nameof(key));
            Check.Argument.IsNotOutOfRange(key.Length, 32, 32, nameof(key));
            Check.Argument.IsNotEmpty(vector, nameof(vector));
            Check.Argument.IsNotOutOfRange(vector.Length, 16, 16, nameof(vector));
            var bKey = new byte[32];
            // The key is padded with spaces to 32 characters, encoded as UTF-8, and only its first
            // 32 bytes are copied. A 32-character ASCII key maps byte for byte, but any multi-byte
            // character pushes the tail past 32 bytes and that tail is dropped, so two keys that
            // differ only there give the same cipher key.
            Array.Copy(Encoding.UTF8.GetBytes(key.PadRight(bKey.Length)), bKey, bKey.Length);
            var bVector = new byte[16];
            // The vector gets the same treatment at 16 bytes and serves as the IV, so the same
            // vector must be passed to decrypt.
            Array.Copy(Encoding.UTF8.GetBytes(vector.PadRight(bVector.Length)), bVector, bVector.Length);
            byte[] encrypted = null;
            using (var aes = Aes.Create())
            {
                try
                {
                    using (var mStream = new MemoryStream())
                    using (var cStream = new CryptoStream(mStream, aes.CreateEncryptor(bKey, bVector), CryptoStreamMode.Write))
                    {
                        cStream.Write(data, 0, data.Length);
                        // FlushFinalBlock writes the last padded block into the memory stream;
                        // reading the array before this call would lose that block.
                        cStream.FlushFinalBlock();
                        encrypted = mStream.ToArray();
                    };
                }
                catch
                {
                    // Any cipher exception is swallowed and reported as a null result.
                    encrypted = null;
                }
                return encrypted;
            }
        }

        public static string AESDecrypt(string data, string key, string vector)
        {
            Check.Argument.IsNotEmpty(data, nameof(data));
            Check.Argument.IsNotEmpty(key, nameof(key));
            Check.Argument.IsNotOutOfRange(key.Length, 32, 32, nameof(key));
            Check.Argument.IsNotEmpty(vector, nameof(vector));
            Check.Argument.IsNotOutOfRange(vector.Length, 16, 16, nameof(vector));
            // Base64 decoding sits outside any try, so text that is not Base64 throws a
            // FormatException to the caller instead of returning null.
            var decrypted = AESDecrypt(Convert.FromBase64String(data), key, vector);
            if (decrypted == null)
                return null;
            return Encoding.UTF8.GetString(decrypted);
        }
        public static byte[] AESDecrypt(byte[] data, string key, string vector)
        {
            Check.Argument.IsNotEmpty(data, nameof(data));
            Check.Argument.IsNotEmpty(key, nameof(key));
            Check.Argument.IsNotOutOfRange(key.Length, 32, 32, nameof(key));
            Check.Argument.IsNotEmpty(vector, nameof(vector));
            Check.Argument.IsNotOutOfRange(vector.Length, 16, 16, nameof(vector));
            var bKey = new byte[32];
            Array.Copy(Encoding.UTF8.GetBytes(key.PadRight(bKey.Length)), bKey, bKey.Length);
            var bVector = new byte[16];
            Array.Copy(Encoding.UTF8.GetBytes(vector.PadRight(bVector.Length)), bVector, bVector.Length);
            byte[] decrypted = null;
            using (var aes = Aes.Create())
            {
                try
                {
                    using (var mStream = new MemoryStream(data))
                    using (var cStream = new CryptoStream(mStream, aes.CreateDecryptor(bKey, bVector), CryptoStreamMode.Read))
                    using (var dStream = new MemoryStream())
                    {
                        // The decrypted length is not known in advance, so the output is read in
                        // 1024-byte chunks until Read returns zero and gathered in a second
                        // stream. A wrong key or vector usually fails the padding check and ends
                        // in the catch.
                        var buffer = new byte[1024];
                        int readed = 0;
                        while ((readed = cStream.Read(buffer, 0, buffer.Length)) > 0)
                            dStream.Write(buffer, 0, readed);
                        decrypted = dStream.ToArray();
                    };
                }
                catch
                {
                    decrypted = null;
                }
                return decrypted;
            }
        }
        public static string AESEncrypt(string data, string key)
        {
            Check.Argument.IsNotEmpty(data, nameof(data));
            Check.Argument.IsNotEmpty(key, nameof(key));
            Check.Argument.IsNotOutOfRange(key.Length, 32, 32, nameof(key));

            using (MemoryStream mems = new MemoryStream())
            using (Aes myAes = Aes.Create())
            {
                byte[] byteData = Encoding.UTF8.GetBytes(data);
                var bKey = new byte[32];
                Array.Copy(Encoding.UTF8.GetBytes(key.PadRight(bKey.Length)), bKey, bKey.Length);

                // ECB uses no IV, so the same text and key always give the same Base64 output, and
                // this output does not interchange with the key-and-vector overloads.
                myAes.Mode = CipherMode.ECB;
                myAes.Padding = PaddingMode.PKCS7;
                // KeySize is set before Key, and the 32-byte key matches the 256-bit size.
                myAes.KeySize = 256;
                myAes.Key = bKey;

                using (CryptoStream cs = new CryptoStream(mems, myAes.CreateEncryptor(), CryptoStreamMode.Write))
                {
                    try
                    {
                        //Write all data to the stream.
                        cs.Write(byteData, 0, byteData.Length);
                        cs.FlushFinalBlock();
                        return Convert.ToBase64String(mems.ToArray());
                    }
                    catch (Exception)
                    {
                        return null;
                    }
                }
            }
        }
        public static string AESDecrypt(string data, string key)
        {
            Check.Argument.IsNotEmpty(data, nameof(data));
            Check.Argument.IsNotEmpty(key, nameof(key));
            Check.Argument.IsNotOutOfRange(key.Length, 32, 32, nameof(key));
            // As in the vector overload, decoding happens before any try, so text that is not
            // Base64 throws rather than returning null.
            byte[] byteData = Convert.FromBase64String(data);

            var bKey = new byte[32];
            Array.Copy(Encoding.UTF8.GetBytes(key.PadRight(bKey.Length)), bKey, bKey.Length);
            //Set up the encryption objects
            using (MemoryStream mems = new MemoryStream(byteData))
            using (Aes myAes = Aes.Create())
            {
                myAes.Mode = CipherMode.ECB;
                myAes.Padding = PaddingMode.PKCS7;
                myAes.KeySize = 256;
                myAes.Key = bKey;
                using (CryptoStream cs = new CryptoStream(mems, myAes.CreateDecryptor(), CryptoStreamMode.Read))
                {
                    try
                    {
                        // PKCS7 decryption never yields more bytes than the ciphertext, so a
                        // buffer of ciphertext length is enough, and the loop fills the space
                        // still free until Read returns zero. For example, 20 bytes of text
                        // encrypt to 32 bytes, and the count ends at 20.
                        byte[] plaintext = new byte[byteData.Length];
                        int decryptedByteCount = 0;
                        int readed;
                        while ((readed = cs.Read(plaintext, decryptedByteCount, byteData.Length - decryptedByteCount)) > 0)
                            decryptedByteCount += readed;

                        // Only the counted bytes are copied out, which drops the unused tail of
                        // the buffer before UTF-8 decoding.
                        byte[] decryptedData = new byte[decryptedByteCount];
                        Array.Copy(plaintext, 0, decryptedData, 0, decryptedByteCount);
                        string s = Encoding.UTF8.GetString(decryptedData, 0, decryptedByteCount);

                        return s;
                    }
                    catch (Exception)
                    {
                        return null;
                    }
                }
            }
        }
    }
}
