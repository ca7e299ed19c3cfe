/*
 * Tests the string and stream encryption helpers. A SecureString must give its text back only
 * under the key it was encrypted with, and must refuse a second encryption. The stream extension
 * methods must write ciphertext in whole 8-byte blocks that decrypts back to the input.
 */
using System.IO;
using System.Text;
using CYDAFEN.Controls.Security;
using CYDAFEN.Controls.Security.Blowfish;
using Xunit;

namespace CYDAFEN.Tests.Controls
{
    public class SecurityTests
    {
        [Fact]
        public void SecureStringRoundTripsAndRefusesWrongKey()
        {
            var secret = new SecureString("model password", "first key");
            // Constructing with a key leaves the value encrypted, so the stored value is not the
            // plain text.
            Assert.True(secret.isEncrypted);
            Assert.NotEqual("model password", secret.value);

            // A wrong key fails and leaves the value encrypted, so the later Decrypt with the
            // right key still has ciphertext to work on.
            Assert.False(secret.Decrypt("other key"));
            Assert.True(secret.isEncrypted);

            Assert.True(secret.Decrypt("first key"));
            Assert.False(secret.isEncrypted);
            Assert.Equal("model password", secret.ToString());
        }

        [Fact]
        public void EncryptingTwiceIsRefused()
        {
            var secret = new SecureString("x", "key1");
            Assert.Throws<EncryptionException>(() => secret.Encrypt("key1"));
        }

        [Theory]
        [InlineData("")]
        [InlineData("seven c")]
        [InlineData("a text of several blocks, 8 bytes each, ending in part")]
        public void StreamRoundTrip(string text)
        {
            var plain = new MemoryStream(Encoding.UTF8.GetBytes(text));
            var cipher = new MemoryStream();
            plain.EncryptStream(cipher, "stream key");
            // The three cases are empty input, a 7-byte text shorter than one block, and several
            // blocks ending in a partial one; each gives a length that is a multiple of 8.
            Assert.Equal(0, cipher.Length % 8);
            if (text.Length > 0)
                Assert.NotEqual(Encoding.UTF8.GetBytes(text), cipher.ToArray());

            var back = new MemoryStream();
            cipher.DecryptStream(back, "stream key");
            Assert.Equal(text, Encoding.UTF8.GetString(back.ToArray()));
        }
    }
}
