using System;
using System.Text;
using Org.BouncyCastle.Crypto.Engines;
using Org.BouncyCastle.Crypto.Parameters;

/// <summary>
/// Blowfish in ECB mode over whole 8-byte blocks (BouncyCastle's BlowfishEngine). The caller
/// pads the data to a multiple of 8 and keeps the real length itself (BackupManager).
/// </summary>
public class Cipher
{
    private readonly BlowfishEngine salaaja = new BlowfishEngine();
    private readonly BlowfishEngine purkaja = new BlowfishEngine();

    public void SetKey(string avain)
    {
        // Blowfish takes a key of 4 to 56 bytes: a longer text is cut, a shorter one repeated.
        byte[] tavut = Encoding.UTF8.GetBytes(avain);
        byte[] k = new byte[Math.Min(56, Math.Max(4, tavut.Length))];
        for (int i = 0; i < k.Length; i++)
            k[i] = tavut.Length == 0 ? (byte)0 : tavut[i % tavut.Length];
        salaaja.Init(true, new KeyParameter(k));
        purkaja.Init(false, new KeyParameter(k));
    }

    public byte[] Encrypt(byte[] data, int pituus)
    {
        return kasittele(salaaja, data, pituus);
    }

    public byte[] Decrypt(byte[] data, int pituus)
    {
        return kasittele(purkaja, data, pituus);
    }

    private static byte[] kasittele(BlowfishEngine moottori, byte[] data, int pituus)
    {
        byte[] tulos = new byte[pituus];
        for (int i = 0; i + 8 <= pituus; i += 8)
            moottori.ProcessBlock(data, i, tulos, i);
        return tulos;
    }
}
