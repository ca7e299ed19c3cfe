/*
 * Exception type that Encryptable uses to wrap encryption and decryption failures.
 */
using System;

namespace CYDAFEN.Controls.Security
{
    public class EncryptionException : Exception
    {
        public EncryptionException() : base(){}
        public EncryptionException(String m) : base(m){}
    }
}
