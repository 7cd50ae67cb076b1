using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using asiakashallinta;
using Xunit;

// A statement read from a CSV file or from KTO records, its payments matched to invoices
// and saved.
public class BankStatementTests
{
    static Lasku avoinLasku(Asiakas a, double summa, DateTime erapaiva)
    {
        Lasku lasku = new Lasku();
        lasku.Asiakas_id = a.Asiakas_id;
        lasku.Paivamaara = erapaiva.AddDays(-14);
        lasku.Erapaiva = erapaiva;
        lasku.Viitenumero = "0";
        new LaskuLokaaliDAO().tallenna(lasku);
        lasku.lisaaViitenumero();
        new LaskuLokaaliDAO().paivita(lasku);
        LomakeApu.UusiRivi(a, lasku.Lasku_id, summa, "Hoito");
        return lasku;
    }

    static KonekTapahtumatlomake avoinTapahtumalomake()
    {
        foreach (Form f in Application.OpenForms)
            if (f is KonekTapahtumatlomake) return (KonekTapahtumatlomake)f;
        return null;
    }

    [Fact]
    public void CsvStatementPaymentsAreMatchedByReferenceAndSaved()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Tiliote");
            Lasku lasku = avoinLasku(a, 50.0, DateTime.Today);
            string paiva = DateTime.Today.ToString("d.M.yyyy");
            string tiedosto = Path.GetTempFileName();
            // Leading zeros and the spaces of the printed groups do not matter.
            File.WriteAllText(tiedosto, "nimi;paiva;viite;summa\nMaija Tiliote;" + paiva + ";000 " + lasku.tulostaViitenumero() + ";50,00\n"
                + "Tuntematon;" + paiva + ";99999999999999999;12,34\n");

            KonekTiedostolomake lue = new KonekTiedostolomake();
            lue.Show();
            LomakeApu.Pumppaa();
            LomakeApu.Kentta<TextBox>(lue, "textBoxTiedosto").Text = tiedosto;
            LomakeApu.Kutsu(lue, "ButtonLueClick", null, EventArgs.Empty);
            LomakeApu.Pumppaa();

            KonekTapahtumatlomake tapahtumat = avoinTapahtumalomake();
            Assert.NotNull(tapahtumat);
            DataGridView maksut = LomakeApu.Kentta<DataGridView>(tapahtumat, "dataGridView1");
            Assert.Equal(2, maksut.Rows.Count);
            Assert.True((bool)maksut.Rows[0].Cells["ColumnMaksuYhdista"].Value);
            Assert.Equal(lasku.Lasku_id, ((Lasku)maksut.Rows[0].Cells["ColumnMaksuLasku"].Value).Lasku_id);
            Assert.False((bool)maksut.Rows[1].Cells["ColumnMaksuYhdista"].Value);

            LomakeApu.Kentta<Button>(tapahtumat, "button_tallenna").PerformClick();
            LomakeApu.Pumppaa();
            List<Maksusuoritus> tallennetut = new MaksusuoritusLokaaliDAO().haeLaskulla(lasku.Lasku_id);
            Assert.Single(tallennetut);
            Assert.Equal(50.0, tallennetut[0].Summa, 3);
            Assert.Equal(1, tallennetut[0].Maksutapa_id);
        }
    }

    static string t10(string arkistointitunnus, DateTime paiva, double summa, string nimi, string viite)
    {
        string pvm = paiva.ToString("yyMMdd");
        string rivi = "T10188000001" + arkistointitunnus.PadRight(18) + pvm + pvm + pvm + "1710" + "Viitesiirto".PadRight(35)
            + "+" + ((long)Math.Round(summa * 100)).ToString().PadLeft(18, '0') + "AJ" + nimi.PadRight(35) + "A" + "".PadRight(14) + " "
            + viite.PadLeft(20, '0') + "".PadRight(8) + " ";
        Assert.Equal(188, rivi.Length);
        return rivi;
    }

    [Fact]
    public void KtoRecordsGiveSuggestionsByAmountAndDueDateAndTheChosenInvoiceIsPaid()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Kto");
            DateTime erapaiva = new DateTime(2031, 3, 10);
            Lasku samaSumma = avoinLasku(a, 87.65, erapaiva.AddDays(30));
            Lasku samaEra = avoinLasku(a, 10.0, erapaiva.AddDays(2));
            Lasku muu = avoinLasku(a, 11.0, erapaiva.AddDays(40));

            Pankkitapahtuma maksu = new Pankkitapahtuma(t10("ARK001", erapaiva, 87.65, "MAIJA KTO", "1"));
            Assert.Equal(87.65, maksu.Tapahtuman_rahamaara, 3);
            Assert.Equal(erapaiva, maksu.Maksupaiva);

            KonekTapahtumatlomake tapahtumat = new KonekTapahtumatlomake(new List<Pankkitapahtuma> { maksu });
            tapahtumat.Show();
            LomakeApu.Pumppaa();
            DataGridView maksut = LomakeApu.Kentta<DataGridView>(tapahtumat, "dataGridView1");
            DataGridView ehdotukset = LomakeApu.Kentta<DataGridView>(tapahtumat, "dataGridView2");
            maksut.Rows[0].Selected = true;
            LomakeApu.Pumppaa();
            List<int> ehdotetut = new List<int>();
            foreach (DataGridViewRow r in ehdotukset.Rows) ehdotetut.Add(((Lasku)((System.Data.DataRowView)r.DataBoundItem)["ColumnLaskuLasku"]).Lasku_id);
            Assert.Contains(samaSumma.Lasku_id, ehdotetut);
            Assert.Contains(samaEra.Lasku_id, ehdotetut);
            Assert.DoesNotContain(muu.Lasku_id, ehdotetut);

            // The suggestion list sorted by a header still links the invoice the user chose.
            ehdotukset.Sort(ehdotukset.Columns["ColumnLaskuSumma"], System.ComponentModel.ListSortDirection.Descending);
            foreach (DataGridViewRow r in ehdotukset.Rows)
                r.Selected = ((Lasku)((System.Data.DataRowView)r.DataBoundItem)["ColumnLaskuLasku"]).Lasku_id == samaSumma.Lasku_id;
            LomakeApu.Kentta<Button>(tapahtumat, "button_yhdista").PerformClick();
            LomakeApu.Kentta<Button>(tapahtumat, "button_tallenna").PerformClick();
            LomakeApu.Pumppaa();
            Assert.Single(new MaksusuoritusLokaaliDAO().haeLaskulla(samaSumma.Lasku_id));
            Assert.Empty(new MaksusuoritusLokaaliDAO().haeLaskulla(samaEra.Lasku_id));
        }
    }

    [Fact]
    public void BankDownloadStartsTheHelperAndReportsItsFailure()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            // The helper's WCF configuration is hidden (TextDecoder), and no certificate with these
            // serials is in the store: the helper answers with its empty signal.
            Settings.Pankki_asiakasnumero = "12345678";
            Settings.Pankki_aineistoryhma = "TITO";
            Settings.Pankki_client_cert_serial = "0a1b2c";
            Settings.Pankki_server_cert_serial = "0d1e2f";
            Settings.Pankki_portti = 20000 + new Random().Next(20000);
            string loki = "pankki_log.txt";
            int riveja = File.Exists(loki) ? File.ReadAllLines(loki).Length : 0;

            KonekTiliotelomake lomake = new KonekTiliotelomake();
            lomake.Show();
            LomakeApu.Pumppaa();
            DateTime alku = DateTime.Now;
            LomakeApu.Kutsu(lomake, "Button_lue_tilitClick", null, EventArgs.Empty);
            lomake.Close();

            Assert.True(DateTime.Now - alku < TimeSpan.FromSeconds(60));
            Assert.Contains(Translator.Translate("KonekTiliotelomake", "virhe"), apu.Viestit);
            Assert.True(File.ReadAllLines(loki).Length > riveja);
            Assert.False(File.Exists("Pankkiyhteys.exe.config"));
        }
    }

    [Fact]
    public void CertificateSetupRecordsTheBankSettings()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Settings.Pankki_client_cert_serial = "";
            SertAsennus lomake = new SertAsennus();
            lomake.Show();
            LomakeApu.Pumppaa();
            LomakeApu.Kentta<Button>(lomake, "button_tallenna").PerformClick();
            Assert.NotEmpty(apu.Viestit);
            Assert.Equal("", Settings.Pankki_client_cert_serial);

            LomakeApu.Kentta<ComboBox>(lomake, "combo_client_sert").Text = "0A1B2C";
            LomakeApu.Kentta<TextBox>(lomake, "text_server_sert").Text = "0D1E2F";
            LomakeApu.Kentta<TextBox>(lomake, "text_asiakasnumero").Text = "12345678";
            LomakeApu.Kentta<TextBox>(lomake, "text_aineistoryhma").Text = "TITO";
            LomakeApu.Kentta<Button>(lomake, "button_tallenna").PerformClick();
            // The helper looks the certificate up by its lower-case serial.
            Assert.Equal("0a1b2c", Settings.Pankki_client_cert_serial);
            Assert.Equal("0d1e2f", Settings.Pankki_server_cert_serial);
            Assert.Equal("12345678", Settings.Pankki_asiakasnumero);
            Assert.Equal("TITO", Settings.Pankki_aineistoryhma);
            Assert.True(lomake.IsDisposed || !lomake.Visible);
        }
    }
}
