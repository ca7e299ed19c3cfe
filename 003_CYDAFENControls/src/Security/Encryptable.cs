using System;

using CYDAFEN.Controls.Security.BlowFish;
using System.Security.Cryptography;

namespace CYDAFEN.Controls.Security
{
    /// <summary>
    /// Inherit from this class to provide encryption to the object. 
    /// This class encrypts only the fields and doesn't encrypt properties.
    /// The [internal encryption] has to be done by implementing the EncryptionImplementation method
    /// </summary>
    [System.Runtime.Serialization.DataContract()]
    public abstract class Encryptable: IDisposable
    {
        #region Encryption test
        const String decryption_ref_string_const = "ABCD123456*";
        String decryption_ref_string_variable = "ABCD123456*";
        [System.Runtime.Serialization.DataMemberAttribute()]
        public String Decryption_ref_string_variable
        {
            get { return this.decryption_ref_string_variable; }
            private set { this.decryption_ref_string_variable = value; }
        }

        /// <summary>
        /// Encrypt this class with the specified key
        /// </summary>
        /// <param name="key">The encryption key</param>
        /// <returns>True if encryption of the entire class was sucessful and this class is now encrypted; else false. 
        /// In the case of failure, the system will be in a indeterminate state</returns>
        public bool Encrypt(String key)
        {
            BlowFish.BlowFish bfish = new CYDAFEN.Controls.Security.BlowFish.BlowFish(key);
            return this.Encrypt(bfish);
        }

        /// <summary>
        /// Encrypt this class with the specified BlowFish encryption object
        /// </summary>
        /// <param name="bfish">The encryption object</param>
        /// <returns>True if encryption of the entire class was sucessful and this class is now encrypted; else false. 
        /// In the case of failure, the system will be in a indeterminate state</returns>
        public bool Encrypt(BlowFish.BlowFish bfish)
        {
            if (this.isEncrypted)
            {
                throw new EncryptionException("Already encrypted");
            }
            try
            {
                EncryptionImplementation(bfish);
            }
            catch (Exception ex) { throw new EncryptionException(ex.Message); }

            this.decryption_ref_string_variable = bfish.Encrypt_CBC(this.decryption_ref_string_variable);
            return true;
        }

        /// <summary>
        /// Decrypt this class with the specified key
        /// </summary>
        /// <param name="key">The decryption key</param>
        /// <returns>True if decryption of the entire class was sucessful and this class is no longer encrypted; else false. 
        /// In the case of sucessful, the system will revert to unencrypted state</returns>
        public virtual bool Decrypt(String key)
        {
            if (this.isEncrypted == false)
            {
                throw new EncryptionException("Already Decrypted");
            }
            BlowFish.BlowFish bfish = new CYDAFEN.Controls.Security.BlowFish.BlowFish(key);
            return this.Decrypt(bfish);
        }

        /// <summary>
        /// Decrypt this class with the specified Decryption object
        /// </summary>
        /// <param name="bfish">The decryption object</param>
        /// <returns>True if decryption of the entire class was sucessful and this class is no longer encrypted; else false. 
        /// In the case of sucessful, the system will revert to unencrypted state</returns>
        public virtual bool Decrypt(BlowFish.BlowFish bfish)
        {
            if (this.isEncrypted == false)
            {
                throw new EncryptionException("Already Decrypted");
            }
            if (bfish.Decrypt_CBC(this.decryption_ref_string_variable, true) != decryption_ref_string_const)
                return false;
            try
            {
                EncryptionImplementation(bfish);
            }
            catch (Exception ex) { throw new EncryptionException(ex.Message); }

            this.decryption_ref_string_variable = bfish.Decrypt_CBC(this.decryption_ref_string_variable, true);
            return true;
        }

        public bool isEncrypted
        {
            get
            {
                if (decryption_ref_string_const == decryption_ref_string_variable)
                    return false;
                return true;
            }
        }

        #endregion

        public abstract void EncryptionImplementation(BlowFish.BlowFish bfish);

        #region IDisposable Support
        private bool disposedValue = false; // To detect redundant calls

        protected virtual void Dispose(bool disposing)
        {
            if (!disposedValue)
            {
                if (disposing)
                {
                    this.decryption_ref_string_variable = null;
                }

                disposedValue = true;
            }
        }

        // This code added to correctly implement the disposable pattern.
        public void Dispose()
        {
            // Do not change this code. Put cleanup code in Dispose(bool disposing) above.
            Dispose(true);
        }
        #endregion
    }
}
