/*
 * Stream extensions that encrypt or decrypt a whole stream in 8-byte blocks, plus a helper that
 * strips trailing zero bytes. Both stream methods build a BlowFish instance from the key string
 * and give it the same IV, so the output of one can be read back by the other. Seekable streams
 * are rewound before and after, so the output can be read straight away.
 */
using CYDAFEN.Controls.Security.BlowFish;
using System;
using System.IO;

namespace CYDAFEN.Controls.Security.Blowfish
{
    public static class SecurityExtensions
    {
        public static void EncryptStream(this Stream input, Stream output, string SecurityKey)
        {
            input.Flush();
            if (input.CanSeek)
                input.Position = 0;
            if (output.CanSeek)
                output.Position = 0;

            BlowFish.BlowFish bf = new BlowFish.BlowFish(SecurityKey);
            bf.IV = new byte[] {232,1,234,5,44,87,19,31};

            var buffer = new byte[8];
            int bytesRead;
            while ((bytesRead = input.Read(buffer, 0, buffer.Length)) > 0)
            {
                // A short final read is copied into an array of exact length so Encrypt_CBC gets
                // only real data. For example, 5 bytes read gives a 5-byte array rather than the
                // 8-byte buffer padded with zeros.
                if (bytesRead != 8)
                {
                    var traingleBytes = new byte[bytesRead];
                    Array.Copy(buffer, traingleBytes, bytesRead);
                    buffer = traingleBytes;
                }

                buffer = bf.Encrypt_CBC(buffer);
                output.Write(buffer, 0, buffer.Length);
                buffer = new byte[8];
            }

            output.Flush();
            if (output.CanSeek)
                output.Position = 0;
        }

        public static void DecryptStream(this Stream input, Stream output, string SecurityKey)
        {
            if (output.CanSeek)
                output.Position = 0;
            if (input.CanSeek)
                input.Position = 0;

            BlowFish.BlowFish bf = new BlowFish.BlowFish(SecurityKey);
            bf.IV = new byte[] { 232, 1, 234, 5, 44, 87, 19, 31 };

            var buffer = new byte[8];            
            var next = new byte[8];
            // Reads one block ahead so the loop can tell when the current block is the last one.
            // The flag passed to Decrypt_CBC is true only for that final block.
            bool hasBlock = input.Read(buffer, 0, buffer.Length) > 0;
            while (hasBlock)
            {
                hasBlock = input.Read(next, 0, next.Length) > 0;
                var block = bf.Decrypt_CBC(buffer, !hasBlock);
                output.Write(block, 0, block.Length);
                buffer = next;
                next = new byte[8];
            }

            if (output.CanSeek)
                output.Position = 0;
            if (input.CanSeek)
                input.Position = 0;
        }

        public static byte[] TrimEnd(this byte[] array)
        {
            // An empty or all-zero array gives -1 and is resized to length 0. For example,
            // {1,0,2,0,0} gives 2 and keeps three bytes.
            int lastIndex = Array.FindLastIndex(array, b => b != 0);

            Array.Resize(ref array, lastIndex + 1);

            return array;
        }
    }
}
