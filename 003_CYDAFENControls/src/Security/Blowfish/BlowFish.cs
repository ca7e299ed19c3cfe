/*
 * Encrypts and decrypts with Blowfish in CBC, keeping the chaining value in the iv field, which
 * the byte-array methods read and advance block by block. The string methods swap in their own IV
 * for one call and then put the previous chain back, so they can be mixed with a byte stream
 * without disturbing it. Decrypting a stream needs the same starting IV and the chunks in the
 * order they were encrypted.
 */
using System;
using System.Security.Cryptography;
using System.Text;
using Org.BouncyCastle.Crypto.Engines;
using Org.BouncyCastle.Crypto.Parameters;

namespace CYDAFEN.Controls.Security.BlowFish
{
    /// <summary>
    /// Blowfish in CBC mode. The block cipher is BouncyCastle's; this class chains the blocks.
    /// Byte arrays are chained from <see cref="IV"/> across calls, so a stream can be passed one
    /// block at a time; a short block is padded (PKCS#7) and the padding is taken off again when
    /// the last block is decrypted. Strings carry their own random IV and come back as Base64.
    /// </summary>
    public class BlowFish
    {
        private const int BlockSize = 8;
        /// <summary>
        /// Two engines are kept because each one is initialised for a single direction in the
        /// constructor.
        /// </summary>
        private readonly BlowfishEngine encryptor = new BlowfishEngine();
        private readonly BlowfishEngine decryptor = new BlowfishEngine();
        /// <summary>
        /// Starts as eight zero bytes until IV is set, then holds the last cipher block after each
        /// byte-array call.
        /// </summary>
        private byte[] iv = new byte[BlockSize];

        public BlowFish(string key)
        {
            var parameter = new KeyParameter(Encoding.UTF8.GetBytes(key));
            encryptor.Init(true, parameter);
            decryptor.Init(false, parameter);
        }

        /// <summary>The chaining value: the IV before the first block, then the last cipher block.</summary>
        public byte[] IV
        {
            // A copy is handed out so a caller cannot change the chain through the returned array.
            get { return (byte[])iv.Clone(); }
            set
            {
                if (value == null || value.Length != BlockSize)
                    throw new ArgumentException("The IV must be 8 bytes.");
                // Copied so later changes to the caller's array do not reach the chain.
                iv = (byte[])value.Clone();
            }
        }

        public byte[] Encrypt_CBC(byte[] plain)
        {
            // Pads only a partial last block: 13 bytes gives 13 % 8 = 5, so pad = 3 and 16 bytes
            // are encrypted. A whole number of blocks gets no padding, so each full chunk of a
            // stream passes through unchanged.
            int pad = plain.Length % BlockSize == 0 ? 0 : BlockSize - plain.Length % BlockSize;
            return EncryptBlocks(plain, pad);
        }

        public byte[] Decrypt_CBC(byte[] cipher, bool lastBlock)
        {
            if (cipher.Length % BlockSize != 0)
                throw new ArgumentException("Cipher text must be a whole number of 8-byte blocks.");
            byte[] plain = new byte[cipher.Length];
            for (int offset = 0; offset < cipher.Length; offset += BlockSize)
            {
                // Decrypts, then XORs with the previous cipher block; the cipher block is copied
                // into iv only after the XOR, because the XOR needs the old value.
                decryptor.ProcessBlock(cipher, offset, plain, offset);
                for (int i = 0; i < BlockSize; i++)
                    plain[offset + i] ^= iv[i];
                Array.Copy(cipher, offset, iv, 0, BlockSize);
            }
            // The final chunk has its padding taken off; earlier chunks are returned whole.
            return lastBlock ? RemovePadding(plain) : plain;
        }

        public string Encrypt_CBC(string plain)
        {
            // Keeps the byte-array chain aside; a new array is allocated for iv so EncryptBlocks,
            // which writes into iv, leaves the saved array untouched.
            byte[] saved = iv;
            iv = new byte[BlockSize];
            using (var rng = RandomNumberGenerator.Create())
                rng.GetBytes(iv);
            // Copies the random IV now, before EncryptBlocks overwrites iv with each cipher block.
            byte[] start = IV;
            byte[] data = Encoding.UTF8.GetBytes(plain ?? "");
            // Always pads 1 to 8 bytes: "abc" is 3 UTF-8 bytes, so 5 bytes of 5 are added, and an
            // empty string becomes one block of eight 8s.
            byte[] cipher = EncryptBlocks(data, BlockSize - data.Length % BlockSize);
            iv = saved;

            // The result is the IV followed by the cipher, e.g. 8 + 8 = 16 bytes for "abc", before
            // Base64.
            byte[] result = new byte[BlockSize + cipher.Length];
            Array.Copy(start, result, BlockSize);
            Array.Copy(cipher, 0, result, BlockSize, cipher.Length);
            return Convert.ToBase64String(result);
        }

        public string Decrypt_CBC(string cipher, bool lastBlock)
        {
            byte[] data = Convert.FromBase64String(cipher);
            // An IV and at least one cipher block are needed, hence 16 bytes.
            if (data.Length < 2 * BlockSize)
                throw new ArgumentException("Cipher text too short.");
            byte[] saved = iv;
            // A fresh array takes the embedded IV, so the byte-array Decrypt_CBC, which writes
            // each cipher block into iv, leaves the saved chain untouched.
            iv = new byte[BlockSize];
            Array.Copy(data, iv, BlockSize);
            byte[] body = new byte[data.Length - BlockSize];
            Array.Copy(data, BlockSize, body, 0, body.Length);
            byte[] plain = Decrypt_CBC(body, lastBlock);
            iv = saved;
            return Encoding.UTF8.GetString(plain);
        }

        private byte[] EncryptBlocks(byte[] plain, int pad)
        {
            // Copies into a new buffer because the XOR below works in place and must not change
            // the caller's array.
            byte[] block = new byte[plain.Length + pad];
            Array.Copy(plain, block, plain.Length);
            for (int i = plain.Length; i < block.Length; i++)
                block[i] = (byte)pad;

            byte[] cipher = new byte[block.Length];
            for (int offset = 0; offset < block.Length; offset += BlockSize)
            {
                // Each plain block is XORed with the previous cipher block (the IV for the first),
                // encrypted, and the result becomes the next chain value.
                for (int i = 0; i < BlockSize; i++)
                    block[offset + i] ^= iv[i];
                encryptor.ProcessBlock(block, offset, cipher, offset);
                Array.Copy(cipher, offset, iv, 0, BlockSize);
            }
            return cipher;
        }

        private static byte[] RemovePadding(byte[] plain)
        {
            if (plain.Length == 0)
                return plain;
            // The last byte names the pad length; anything outside 1 to 8, or longer than the
            // data, leaves the data as it is.
            int pad = plain[plain.Length - 1];
            if (pad < 1 || pad > BlockSize || pad > plain.Length)
                return plain;
            // Removes the padding only when all of the last pad bytes equal pad: a block ending 03
            // 03 03 loses three bytes, while one ending 02 03 03 is returned unchanged.
            for (int i = plain.Length - pad; i < plain.Length; i++)
                if (plain[i] != pad)
                    return plain;
            byte[] result = new byte[plain.Length - pad];
            Array.Copy(plain, result, result.Length);
            return result;
        }
    }
}
