/*
 * Checks the update server for files that are newer than the local copies and downloads them. The
 * constructor picks a file list to use and logs in. CheckForUpdates downloads that list, parses it
 * and reports whether anything needs updating. The caller then calls GetCurrentFileName and
 * RevertToPreviousFile repeatedly, and this walks the pending files from the last one back to the
 * first. tiedosto_maara and tiedostot are static, so every instance shares them.
 */
using System;
using System.IO;
using asiakashallinta;
using Microsoft.Win32;
using System.Collections.Generic;

/**
 * Klass ottaa yhteyden päivityspalvelimeen ja tarkistaa onko sielä enään uudempi versio kuin itsellänsä.
 * Sitten lataa kaikki päivityspalvelimelta löytynet uudet tiedostot.
 */
public class UpdateChecker : FtpClient {
    /// <summary>
    /// Last write time of the local file list before it was replaced. It separates the new update
    /// notes from the old ones.
    /// </summary>
    private DateTime vanha_aika;
    private List<string> uudistukset;

    private static int tiedosto_maara; // intti mikä kertoo päivitiedostossa olevien tiedostojen maaran
    private static FileEntry[] tiedostot; // tallentaa päivitiedostossa olevien tiedostojen tiedot
    private string kaytettavaFilesTxt;

    /// <summary>
    /// With .NET 4 and the beta setting, it uses filesbeta.txt with root BETA. With .NET 4 only, it
    /// uses files4.txt with root FW4. Otherwise it uses files.txt with an empty root.
    /// </summary>
    public UpdateChecker () {
        string file_name_in_input_root = "";
        if (Fw4Asennettu() && Settings.Update_hae_beta_versiot) {
            kaytettavaFilesTxt = "filesbeta.txt";
            file_name_in_input_root = "BETA";
        } else if (Fw4Asennettu()) {
            kaytettavaFilesTxt = "files4.txt";
            file_name_in_input_root = "FW4";
        } else {
            kaytettavaFilesTxt = "files.txt";
        }
        login(file_name_in_input_root);
        uudistukset = new List<string>();
    }

    /// <summary>
    /// Numbers the notes from 1, one per line. With 26 or more notes it keeps the first 25 and adds
    /// a truncation note. With exactly 25 notes nothing is cut, because jarj reaches 26 only after
    /// the last note.
    /// </summary>
    public string BuildUpdateNotes() {
        if (uudistukset.Count == 0) {
            return "";
        }
        string val = "";
        int jarj = 1;
        foreach (string line in uudistukset) {
            val += String.Format("{0} - {1}", jarj, line) + "\n";
            jarj++;
            if (jarj > 25 && jarj <= uudistukset.Count) {// Paljon muutoksia, katkaistaan ettei tule maton kokoinen popup
                val += "(luettelo katkaistu pituuden vuoksi)";
                break;
            }
        }
        return val;
    }

    /// <summary>
    /// Controllerin tarvitsemat metodit
    /// </summary>

    public bool CheckForUpdates() { // Funktio palauttaa onko päivitettävää, Function returns is there anything to update
        try {
            // The old time must be read before download overwrites the file. If the file is
            // missing, vanha_aika keeps its default minimum value and every note counts as new.
            if (File.Exists(this.kaytettavaFilesTxt)) {
                vanha_aika = File.GetLastWriteTime(this.kaytettavaFilesTxt);
            }
            this.download(this.kaytettavaFilesTxt);

            tiedostot = HaeTiedostoNimet();

        } catch (Exception e) {
            Quit();
            throw e;
        }
        // HaeTiedostoNimet sets tiedosto_maara to the number of files that need downloading, so
        // zero means nothing to update.
        if (tiedosto_maara==0) {
            return false;  // Päivitettävää ei ole
        }
        return true;
    }
    

    public string GetCurrentFileName() {
        if (tiedosto_maara == 0) {
            return "";
        }
        if (tiedosto_maara > tiedostot.Length) {
            return "";
        }
        // The name returned is the one that RevertToPreviousFile downloads next. For example, with
        // 3 pending files this gives the third, and after one download it gives the second.
        return tiedostot[tiedosto_maara - 1].Name; // returns last included filename

    }
    

    public int GetFileCount() {
        return tiedosto_maara;
    }

    public long GetTotalFileSize() {
        return tiedostojen_koko;
    }

    public void RevertToPreviousFile() { // Funktio lataa yhden tiedoston paikalliselle koneelle
        if (!logined) {
            return;
        }
        if (tiedosto_maara > 0) {
            // The count is decremented first, so it also works as the index of the file downloaded
            // now.
            tiedosto_maara -= 1;
            this.download(tiedostot[tiedosto_maara].Name);
        }
    }

    /**
     * Lukee päivitystiedostojen luettelon tiedostoon kirjatusta luettelosta
     */
    private FileEntry[] HaeTiedostoNimet() {
        // Reads the list file in this order: a count N, then N groups of three lines (time, name,
        // size), then a count M, then M pairs of lines (date, note text).
        StreamReader sr = new StreamReader(File.Open(this.kaytettavaFilesTxt, FileMode.Open));
        FileEntry[] cleanlist = null;
        try {
            tiedosto_maara = Convert.ToInt32(sr.ReadLine());
            tiedostot = new FileEntry[tiedosto_maara];
            List<FileEntry> packages = new List<FileEntry>();

            for (int i = 0; i < tiedosto_maara; i++) {
                DateTime tiedoston_aika = Convert.ToDateTime(sr.ReadLine());
                string tiedoston_nimi = sr.ReadLine();
                long tiedoston_koko = Convert.ToInt64(sr.ReadLine());
                string tarkennettuTiedostoNimi = tiedoston_nimi;
                // XML files live under the lang folder locally. They are skipped entirely when
                // lang/noupdate exists.
                if (tarkennettuTiedostoNimi.EndsWith(".xml")) {
                    tarkennettuTiedostoNimi = Path.Combine("lang", tarkennettuTiedostoNimi);
                }
                // A file is queued when it is missing locally or older than the time given in the
                // list.
                if (!File.Exists(tarkennettuTiedostoNimi) || File.GetLastWriteTime(tarkennettuTiedostoNimi) < tiedoston_aika) {
                    if (tarkennettuTiedostoNimi.EndsWith(".xml") == false || File.Exists(Path.Combine("lang", "noupdate")) == false) {
                        FileEntry uusi_tiedosto;
                        uusi_tiedosto.LastModified = tiedoston_aika;
                        uusi_tiedosto.Name = tiedoston_nimi;
                        uusi_tiedosto.Size = tiedoston_koko;
                        packages.Add(uusi_tiedosto);
                    }
                }
            }

            // Noutaan uudistuksien luettelon muutokset
            string line = sr.ReadLine();

            int count = Convert.ToInt32(line); // LUE UUDISTUSLISTAN JÄRJESTYSNUMERORIVI
            for (int i = 0; i < count; i++) {
                line = sr.ReadLine();
                DateTime paivamaara = Convert.ToDateTime(line.ToString()); // LUE UUDISTUSLISTAN PVM
                line = sr.ReadLine();                          // LUE UUDISTUSLISTAN SISALTO
                // The first note is always kept. The others are kept only if their date is later
                // than the previous list file's date.
                if (i == 0 || paivamaara.Date > vanha_aika.Date) {
                    uudistukset.Add(line.ToString());
                }
            }

            sr.Close();

            // tiedosto_maara now holds only the files to download, not the count read from the
            // list. With none, the method returns null.
            tiedosto_maara = packages.Count;
            if (tiedosto_maara == 0) {
                return null;
            }
            cleanlist = new FileEntry[tiedosto_maara];
            int j = 0;
            foreach (FileEntry mappi in packages) {
                cleanlist[j] = mappi;
                // Adds each queued size to tiedostojen_koko, which GetTotalFileSize returns.
                tiedostojen_koko += mappi.Size;
                j++;
            }
        } catch (Exception e) {
            tiedosto_maara = 0;
            sr.Close();
            throw e;
        }
        return cleanlist;
    }

    public static bool Fw4Asennettu() {
        String subkey = @"SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full";
        RegistryKey ndpKey = Registry.LocalMachine.OpenSubKey(subkey);
        if (ndpKey == null) {
            return false;
        } else {
            // Reads the Install value, defaulting to 0 when it is absent. .NET 4 counts as
            // installed only when the value is exactly 1.
            int valueAsInt = (int)ndpKey.GetValue("Install", 0);
            ndpKey.Close();

            if (valueAsInt == 1) {
                return true;
            }
        }
        return false;
    }

}
