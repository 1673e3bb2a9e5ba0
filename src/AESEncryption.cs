/*
 * Turns credentials into Base64 ciphertext and back, and hashes a text into lowercase hex. Encrypt
 * and Decrypt each build their cipher through CreateKey, which derives the key from the pass
 * phrase, salt, hash name, iteration count and key size. Both take the IV from the ASCII bytes of
 * initVector. A value decrypts only when every one of these matches what it was encrypted with.
 * Plain text is UTF-8 on both sides.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace StorURL
{
    /// <summary>
    /// AES (Rijndael) encryption of the stored site credentials, with the key derived from a pass
    /// phrase and salt, and the SHA-256 hash that the database password is kept as.
    /// </summary>
    public static class AESEncryption
    {
        public static string sha256_hash(string value)
        {
            StringBuilder sb = new StringBuilder();
            using (SHA256 hash = SHA256.Create())
            {
                foreach (byte b in hash.ComputeHash(Encoding.UTF8.GetBytes(value)))
                {
                    // "x2" pads each byte to two lowercase digits, so byte 10 gives "0a" rather
                    // than "a", and every hash is 64 characters long.
                    sb.Append(b.ToString("x2"));
                }
            }
            return sb.ToString();
        }

        /// <summary>
        /// The ASCII bytes of initVector must make one block, 16 bytes for the default 128-bit
        /// block, or creating the encryptor throws.
        /// </summary>
        public static string Encrypt(string plainText, string passPhrase, string saltValue, string hashAlgorithm, int passwordIterations, string initVector, int keySize)
        {
            byte[] plainTextBytes = Encoding.UTF8.GetBytes(plainText);
            using (RijndaelManaged symmetricKey = CreateKey(passPhrase, saltValue, hashAlgorithm, passwordIterations, keySize))
            using (ICryptoTransform encryptor = symmetricKey.CreateEncryptor(symmetricKey.Key, Encoding.ASCII.GetBytes(initVector)))
            using (MemoryStream memoryStream = new MemoryStream())
            {
                using (CryptoStream cryptoStream = new CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write))
                {
                    cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length);
                    cryptoStream.FlushFinalBlock();
                }
                return Convert.ToBase64String(memoryStream.ToArray());
            }
        }

        /// <summary>
        /// A wrong pass phrase or salt throws a CryptographicException.
        /// </summary>
        public static string Decrypt(string cipherText, string passPhrase, string saltValue, string hashAlgorithm, int passwordIterations, string initVector, int keySize)
        {
            // Text that isn't Base64 throws FormatException here, before any key is derived.
            byte[] cipherTextBytes = Convert.FromBase64String(cipherText);
            using (RijndaelManaged symmetricKey = CreateKey(passPhrase, saltValue, hashAlgorithm, passwordIterations, keySize))
            using (ICryptoTransform decryptor = symmetricKey.CreateDecryptor(symmetricKey.Key, Encoding.ASCII.GetBytes(initVector)))
            using (CryptoStream cryptoStream = new CryptoStream(new MemoryStream(cipherTextBytes), decryptor, CryptoStreamMode.Read))
            using (StreamReader reader = new StreamReader(cryptoStream, Encoding.UTF8))
            {
                // The padding is checked as the last block is read, so a wrong key usually fails
                // in ReadToEnd rather than earlier.
                return reader.ReadToEnd();
            }
        }

        /// <summary>
        /// keySize is in bits and becomes keySize / 8 key bytes, so 256 gives 32. The same inputs
        /// always derive the same key, which is how Decrypt rebuilds Encrypt's key. The caller owns
        /// the returned object and disposes it.
        /// </summary>
        private static RijndaelManaged CreateKey(string passPhrase, string saltValue, string hashAlgorithm, int passwordIterations, int keySize)
        {
            PasswordDeriveBytes password = new PasswordDeriveBytes(passPhrase, Encoding.ASCII.GetBytes(saltValue), hashAlgorithm, passwordIterations);
            RijndaelManaged symmetricKey = new RijndaelManaged();
            symmetricKey.Mode = CipherMode.CBC;
            symmetricKey.Key = password.GetBytes(keySize / 8);
            return symmetricKey;
        }
    }
}
