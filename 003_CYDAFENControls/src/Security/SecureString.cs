/*
 * Holds one public string that Encryptable's Encrypt and Decrypt turn between plain text and
 * BlowFish CBC text. The two-argument constructor stores the value and then encrypts it at once.
 */
using System;

namespace CYDAFEN.Controls.Security
{
    public class SecureString: Encryptable, IDisposable
    {
        public String value;
        public SecureString()
        { }
        public SecureString(String Value)
        {
            this.value = Value;
        }

        public SecureString(String Value, String key)
        {
            this.value = Value;
            this.Encrypt(key);
        }

        public override String ToString()
        { return this.value; }

        public override void EncryptionImplementation(BlowFish.BlowFish bfish)
        {
            // Encryptable calls this before it changes its reference string, so isEncrypted still
            // shows the state before the call and picks the direction.
            if (this.isEncrypted)
                this.value = bfish.Decrypt_CBC(this.value, true);
            else
                this.value = bfish.Encrypt_CBC(value);
        }

        protected override void Dispose(bool disposing)
        {
            this.value = null;
        }
    }
}
