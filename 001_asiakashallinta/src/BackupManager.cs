/*
 * Keeps up to four rotating encrypted copies of a file and converts files between plain and
 * encrypted form, using one Cipher object keyed at construction or later through SetKey. An
 * encrypted file starts with the plain length as 4 big-endian bytes. The content follows in
 * 800-byte chunks that are encrypted separately, and a shorter final chunk is padded to a multiple
 * of 8. When decrypting, the stored length is read back so the padding can be dropped from the
 * output.
 */
#region Using -osuudet
using System;
using System.Security.Cryptography;
using System.IO;
#endregion

/// <summary>
/// Salaa ja purkaa tiedostoja sekä hallitsee salattuja varmuuskopioita.
/// </summary>
public class BackupManager
{
    #region -Muuttujat-
    /// <summary>
    /// Number of backup slots, so data4.var is the oldest copy and is removed when a new backup is
    /// made.
    /// </summary>
    private static int VARMUUSKOPIOITA = 4;
    private Cipher bf;
    #endregion

    #region +Encryptstring+
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="sal">Salausavain</param>
    public BackupManager(string sal)
    {
        bf = new Cipher();
        // The cipher is created first because SetKey forwards the key to it.
        SetKey(sal);
    }
    /// <summary>
    /// Asettaa salauksessa käytettävän avaimen.
    /// </summary>
    /// <param name="sal">Salausavain</param>
    public void SetKey(string sal)
    {
        bf.SetKey(sal);
    }

    #region +Backup+
    /// <summary>
    /// Tekee tiedostosta salatun varmuuskopion ja siirtää vanhempia varmuuskopioita eteenpäin.
    /// </summary>
    /// <param name="nimi">Mistä tallennustiedostosta varmuuskopio tehdään</param>
    public void CreateBackup(string nimi)
    {
        // Without a source file nothing is rotated, so existing backups stay as they are.
        if (!File.Exists(nimi))
        {
            return;
        }

        // The backup names have no directory, so they resolve against the current working
        // directory.
        if (File.Exists("data" + VARMUUSKOPIOITA + ".var"))
        {
            File.Delete("data" + VARMUUSKOPIOITA + ".var");
        }
        // Shifts copies from the highest index down so no move lands on an existing file: with 4
        // slots, data3 goes to data4, data2 to data3 and data1 to data2, which leaves data1.var
        // free for the new copy.
        for (int i = VARMUUSKOPIOITA - 1; i > 0; i--)
        {
            if (File.Exists("data" + i + ".var"))
            {
                File.Move("data" + i + ".var", "data" + (i + 1) + ".var");
            }
        }
        EncryptFile(nimi, "data1.var");
    }

    /// <summary>
    /// Palauttaa varmuuskopiotiedostosta tallennustiedoston
    /// </summary>
    /// <param name="nimi">mihin tiedosto tallennetaan</param>
    public void RestoreBackup(string nimi)
    {
        // Only the newest copy, data1.var, is restored, and without it the target file is left
        // unchanged.
        if (File.Exists("data1.var"))
        {
            DecryptFile("data1.var", nimi);
        }
    }
    #endregion
    /// <summary>
    /// Salaa tiedoston
    /// </summary>
    /// <param name="lahde">Mikä tiedosto salataan</param>
    /// <param name="kohde">Mihin tiedosto tallennetaan</param>
    public void EncryptFile(string lahde, string kohde)
    {
        byte[] rb = new byte[800];
        byte[] uncryptedBite;

        if (!File.Exists(lahde))
        {
            return;
        }

        FileStream r = null;
        FileStream w = null;

        try
        {
            r = new FileStream(lahde, FileMode.Open);
            w = new FileStream(kohde, FileMode.Create);

            FileInfo fil = new FileInfo(lahde);
            UInt32 length = (UInt32)fil.Length;

            // Header with the plain length as 4 big-endian bytes, e.g. 1005 bytes gives 0, 0, 3,
            // 237.
            w.Write(new byte[] { (byte)(length >> 24), (byte)((length >> 16) % 256), (byte)((length >> 8) % 256), (byte)(length % 256) }, 0, 4);

            int len = 1;

            while (len != 0)
            {
                len = r.Read(rb, 0, 800);

                if (len == 0)
                {
                    break;
                }

                if (len == 800)
                {
                    uncryptedBite = bf.Encrypt(rb, 800);
                }
                else
                {
                    // A short final read is padded up to a multiple of 8, e.g. 205 bytes plus 3
                    // gives 208.
                    int pad = 8 - (len % 8);
                    uncryptedBite = bf.Encrypt(rb, len + pad);
                    len = len + pad;
                }

                // Because len already holds the padded count, the whole encrypted block is
                // written.
                w.Write(uncryptedBite, 0, len);
            }
        }
        catch (Exception error)
        {
            throw error;
        }
        finally
        {
            // The streams are closed whether the copy finished or threw.
            if (r != null)
            {
                r.Close();
            }
            if (w != null)
            {
                w.Close();
            }
        }
    }
    /// <summary>
    /// Muistin purku
    /// </summary>
    /// <param name="lahde">Mikä tiedosto puretaan</param>
    /// <returns>Purettu sisältö</returns>
    public MemoryStream PuraMuistiin(string lahde)
    {
        if (!File.Exists(lahde))
        {
            return null;
        }

        byte[] rb = new byte[800];
        byte[] cryptedBite;

        FileStream r = null;
        MemoryStream ms = null;

        try
        {
            r = new FileStream(lahde, FileMode.Open);
            ms = new MemoryStream();

            uint length = 0;
            byte[] e = new byte[4];
            r.Read(e, 0, 4);
            // Rebuilds the plain length from the header that EncryptFile wrote, e.g. 0, 0, 3, 237
            // gives 1005.
            length = (uint)e[0] << 24 | (uint)e[1] << 16 | (uint)e[2] << 8 | e[3];

            int len = 1;

            // The loop stops once the recorded length is used up or the file has no more bytes.
            while (length != 0)
            {
                len = r.Read(rb, 0, 800);

                if (len == 0)
                {
                    break;
                }

                cryptedBite = bf.Decrypt(rb, len);

                // The final block carries padding: for 1005 bytes, 205 remain after the first 800,
                // so the 208-byte block is decrypted and only 205 bytes are kept.
                if ((int)length - len < 0)
                {
                    ms.Write(cryptedBite, 0, (int)length);
                    length = 0;
                }
                else
                {
                    ms.Write(cryptedBite, 0, len);
                    length -= (uint)len;
                }
            }
        }
        catch (Exception error)
        {
            throw error;
        }
        finally
        {
            if (r != null)
            {
                r.Close();
            }
        }
        // Writing leaves the stream position at its end, so a reader must rewind it before
        // reading.
        return ms;

    }
    /// <summary>
    /// Tiedoston purku
    /// </summary>
    /// <param name="lahde">Mikä tiedosto puretaan</param>
    /// <param name="kohde">Mihin purettu tiedosto tallennetaan</param>
    public void DecryptFile(string lahde, string kohde)
    {
        if (!File.Exists(lahde))
        {
            return;
        }
        byte[] rb = new byte[800];
        byte[] cryptedBite;

        FileStream r = null;
        FileStream w = null;

        try
        {
            r = new FileStream(lahde, FileMode.Open);
            w = new FileStream(kohde, FileMode.Create);
            
            uint length = 0;
            byte[] e = new byte[4];
            r.Read(e, 0, 4);
            // Uses the same header and trimming as PuraMuistiin, but writes the plain bytes to
            // kohde, which is created or overwritten.
            length = (uint)e[0] << 24 | (uint)e[1] << 16 | (uint)e[2] << 8 | e[3];

            int len = 1;

            while (length != 0)
            {
                len = r.Read(rb, 0, 800);
                
                if (len == 0)
                {
                    break;
                }

                cryptedBite = bf.Decrypt(rb, len);

                if ((int)length - len < 0)
                {
                    w.Write(cryptedBite, 0, (int)length);
                    length = 0;
                }
                else
                {
                    w.Write(cryptedBite, 0, len);
                    length -= (uint)len;
                }
            }
        }
        catch (Exception error)
        {
            throw error;
        }
        finally
        {
            if (r != null)
            {
                r.Close();
            }
            if (w != null)
            {
                w.Close();
            }
        }
    }
    #endregion
}
