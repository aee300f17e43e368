using System.IO;
using System.Security.Cryptography;
using System.Text;

using TalriTia.Core.IO;

namespace TalriTia.Core.Security.Cryptography
{
    public static class CryptoHelper
    {
        /// <summary>
        /// encrypt string with MD5
        /// </summary>
        /// <param name="str"></param>
        /// <returns></returns>
        public static string GenerateMD5( string str )
        {
            MD5 md5 = new MD5CryptoServiceProvider( );
            // UTF-8 keeps non-ASCII characters apart; ASCII text has the same bytes in UTF-8 as in
            // ASCII. A null str throws here.
            byte[] bytesToGenerate = Encoding.UTF8.GetBytes( str );
            bytesToGenerate = md5.ComputeHash( bytesToGenerate );
            return StringEx.ByteArrayToString( bytesToGenerate );
        }

        /// <summary>
        /// Generates a md5 hash for a provided file.
        /// </summary>
        /// <param name="filename">Filename with full path to generate a hash for.</param>
        /// <returns></returns>
        /// <exception cref="System.IO.FileNotFoundException">If the file does not exist.</exception>
        public static string GenerateMD5FromFile( string filename )
        {
            // A missing file is reported with its name, not as the stream's own exception.
            if ( File.Exists( filename ) == false )
                throw new FileNotFoundException( "Could not find file: '" + filename + "'" );

            // The file is opened read-only, and the stream is disposed once the hash is done.
            using ( FileStream fileStream = new FileStream( filename, FileMode.Open, FileAccess.Read ) )
            {
                MD5 md5 = new MD5CryptoServiceProvider( );
                byte[] md5hash = md5.ComputeHash( fileStream );
                return StringEx.ByteArrayToString( md5hash );
            }
        }

        /// <summary>
        /// Creates a symetric encryption key.
        /// </summary>
        /// <param name="algorithmName"></param>
        /// <returns></returns>
        public static byte[] CreateSymmetricKey( string algorithmName )
        {
            // A length of 0 keeps the algorithm's default key size.
            return CreateSymmetricKey( algorithmName, 0 );
        }

        /// <summary>
        /// Creates a symetric encryption key.
        /// </summary>
        /// <param name="algorithmName"></param>
        /// <param name="keyLenInBits"></param>
        /// <returns></returns>
        /// <exception cref="System.Security.Cryptography.CryptographicException">If the algorithm name is invalid.</exception>
        public static byte[] CreateSymmetricKey( string algorithmName, int keyLenInBits )
        {
            SymmetricAlgorithm symmetricAlgorithm = SymmetricAlgorithm.Create( algorithmName );
            if ( symmetricAlgorithm == null )
                throw new CryptographicException( "Invalid symmetric algorithm name: '" + algorithmName + "'" );
            // Zero or a negative value keeps the default. A size outside LegalKeySizes makes the
            // setter throw CryptographicException.
            if ( keyLenInBits > 0 )
                symmetricAlgorithm.KeySize = keyLenInBits;

            // The key is generated after KeySize is set, so it has the requested length.
            symmetricAlgorithm.GenerateKey( );
            return symmetricAlgorithm.Key;
        }

        /// <summary>
        /// Gets an array of legal key sizes (for generating keys).
        /// </summary>
        /// <param name="algorithmName"></param>
        /// <returns></returns>
        /// <exception cref="System.Security.Cryptography.CryptographicException">If the algorithm name is invalid.</exception>
        public static KeySizes[] GetSymmetricKeySizes( string algorithmName )
        {
            SymmetricAlgorithm symmetricAlgorithm = SymmetricAlgorithm.Create( algorithmName );
            if ( symmetricAlgorithm == null )
                throw new CryptographicException( "Invalid symmetric algorithm name: '" + algorithmName + "'" );

            // Each entry gives a minimum, a maximum and a step. For "AES" this is 128 to 256 bits
            // in steps of 64.
            return symmetricAlgorithm.LegalKeySizes;
        }

        /// <summary>
        /// Encrypt stream via symmetric algorithm
        /// </summary>
        /// <param name="inStream"></param>
        /// <param name="symmetricAlgorithm"></param>
        /// <param name="encryptionKey"></param>
        /// <param name="encryptionIV"></param>
        /// <returns></returns>
        /// <exception cref="System.Security.Cryptography.CryptographicException">If the algorithm name is invalid.</exception>
        public static Stream EncryptSymmetricToStream( Stream inStream, string symmetricAlgorithm, byte[] encryptionKey, ref byte[] encryptionIV )
        {
            // The IV is passed by ref. Pass null to get a new random IV back, and keep it, because
            // decryption needs the same key and IV.
            SymmetricAlgorithm encryptionSymmetric = SymmetricAlgorithm.Create( symmetricAlgorithm );
            if ( encryptionSymmetric == null )
                throw new CryptographicException( "Invalid symmetric encryption algorithm '" + symmetricAlgorithm + "'" );

            MemoryStream outputMS = new MemoryStream( );

            // The key length must be legal for the algorithm, or the setter throws.
            encryptionSymmetric.Key = encryptionKey;
            // A null IV is replaced by a generated one and returned through the ref parameter.
            if ( encryptionIV == null )
            {
                encryptionSymmetric.GenerateIV( );
                encryptionIV = encryptionSymmetric.IV;
            }
            else
                encryptionSymmetric.IV = encryptionIV;

            CryptoStream symmetricEncryptedStream = new CryptoStream( outputMS, encryptionSymmetric.CreateEncryptor( ), CryptoStreamMode.Write );
            StreamHelper.WriteToStream( inStream, symmetricEncryptedStream, 1000 );
            // FlushFinalBlock writes the padded last block; without it the output is cut short.
            // The CryptoStream is left open because closing it would also close outputMS.
            symmetricEncryptedStream.FlushFinalBlock( );

            // The stream is rewound so the caller reads the ciphertext from the start.
            outputMS.Position = 0;
            return outputMS;
        }

        /// <summary>
        /// Decrypt stream via symmetric algorithm
        /// </summary>
        /// <param name="inStream">Encrypted stream</param>
        /// <param name="symmetricAlgorithm"></param>
        /// <param name="encryptionKey"></param>
        /// <param name="encryptionIV"></param>
        /// <returns>The decrypted stream</returns>
        /// <exception cref="System.Security.Cryptography.CryptographicException">If the algorithm name is invalid.</exception>
        public static Stream DecryptSymmetricToStream( Stream inStream, string symmetricAlgorithm, byte[] encryptionKey, byte[] encryptionIV )
        {
            SymmetricAlgorithm encryptionSymmetric = SymmetricAlgorithm.Create( symmetricAlgorithm );
            if ( encryptionSymmetric == null )
                throw new CryptographicException( "Invalid symmetric encryption algorithm '" + symmetricAlgorithm + "'" );

            encryptionSymmetric.Key = encryptionKey;
            encryptionSymmetric.IV = encryptionIV;
            // Decryption happens lazily as the returned stream is read, so errors from a wrong key
            // or IV show up while reading, not here. Disposing the returned stream also closes
            // inStream.
            return new CryptoStream( inStream, encryptionSymmetric.CreateDecryptor( ), CryptoStreamMode.Read );
        }
    }
}
