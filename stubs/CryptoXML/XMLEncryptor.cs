// Stand-in for the outside CryptoXML library, which no registry serves: only the members that
// the program calls. It writes a DataSet (with its schema) as XML encrypted with AES, under a
// key derived from the user and password, and reads it back with the same user and password.
// File: 16-byte salt, 16-byte IV, then the encrypted XML. Files of the original library are
// not readable with it.
using System.Data;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace CryptoXML
{
    public class XMLEncryptor
    {
        private readonly string user;
        private readonly string password;

        public XMLEncryptor(string user, string password)
        {
            this.user = user;
            this.password = password;
        }

        private Aes CreateAes(byte[] salt, byte[] iv)
        {
            Aes aes = Aes.Create();
            using (Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(Encoding.UTF8.GetBytes(user + "\n" + password), salt, 10000))
                aes.Key = key.GetBytes(32);
            aes.IV = iv;
            return aes;
        }

        public void WriteEncryptedXML(DataSet data, string file)
        {
            byte[] salt = new byte[16];
            byte[] iv = new byte[16];
            using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
            {
                rng.GetBytes(salt);
                rng.GetBytes(iv);
            }
            using (FileStream output = new FileStream(file, FileMode.Create, FileAccess.Write))
            {
                output.Write(salt, 0, salt.Length);
                output.Write(iv, 0, iv.Length);
                using (Aes aes = CreateAes(salt, iv))
                using (CryptoStream crypto = new CryptoStream(output, aes.CreateEncryptor(), CryptoStreamMode.Write))
                    data.WriteXml(crypto, XmlWriteMode.WriteSchema);
            }
        }

        public DataSet ReadEncryptedXML(string file)
        {
            using (FileStream input = new FileStream(file, FileMode.Open, FileAccess.Read))
            {
                byte[] salt = new byte[16];
                byte[] iv = new byte[16];
                if (input.Read(salt, 0, 16) != 16 || input.Read(iv, 0, 16) != 16)
                    throw new CryptographicException("Tiedosto " + file + " on vajaa.");
                DataSet data = new DataSet();
                using (Aes aes = CreateAes(salt, iv))
                using (CryptoStream crypto = new CryptoStream(input, aes.CreateDecryptor(), CryptoStreamMode.Read))
                    data.ReadXml(crypto, XmlReadMode.ReadSchema);
                return data;
            }
        }
    }
}
