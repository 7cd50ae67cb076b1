using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using asiakashallinta;
using Xunit;

// The invoice form, payments, reminders, deletion, printing, the ledger with its
// summary, and e-mail, on the local database.
public class InvoicingTests
{
    static InvoiceForm avaaLasku(Asiakas a, List<Laskutapahtuma> rivit)
    {
        InvoiceForm f = new InvoiceForm();
        f.SelectedCustomer = a;
        f.SelectedTransactions = rivit;
        f.Show();
        LomakeApu.Pumppaa();
        return f;
    }

    static void painaValilehdella(InvoiceForm f, int valilehti, string nappi)
    {
        LomakeApu.Kentta<TabControl>(f, "tabControl1").SelectedIndex = valilehti;
        LomakeApu.Pumppaa();
        LomakeApu.Kentta<Button>(f, nappi).PerformClick();
        LomakeApu.Pumppaa();
    }

    static Lasku laskuAsiakkaalle(Asiakas a)
    {
        return new LaskuLokaaliDAO().annaKaikki().Find(l => l.Asiakas_id == a.Asiakas_id && l.Poistettu == 0);
    }

    [Fact]
    public void UnbilledLineBecomesASavedInvoiceWithReferenceNumberAndEditedPrice()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Laskutettava");
            Laskutapahtuma lt = LomakeApu.UusiRivi(a, 0, 37.2, "Hieronta");
            InvoiceForm f = avaaLasku(a, new List<Laskutapahtuma> { lt });
            DataGridView rivit = LomakeApu.Kentta<DataGridView>(f, "dataGridView1");
            Assert.Equal(1, rivit.Rows.Count);
            Assert.Equal("37,20", rivit.Rows[0].Cells["column_verollinen_yht"].Value);

            // A net unit price typed in gives the gross one at the line's VAT (24 %).
            rivit.Rows[0].Cells["column_veroton_kplhinta"].Value = "20,00";
            LomakeApu.Pumppaa();
            Assert.Equal("24,80", rivit.Rows[0].Cells["column_verollinen_kplhinta"].Value);

            painaValilehdella(f, 0, "button_tallenna");
            f.Close();

            Lasku lasku = laskuAsiakkaalle(a);
            Assert.NotNull(lasku);
            // Finnish reference: weights 7, 3, 1 from the right, check digit last.
            string viite = lasku.Viitenumero;
            int[] painot = { 7, 3, 1 };
            int summa = 0;
            for (int i = viite.Length - 2, k = 0; i >= 0; i--, k++) summa += (viite[i] - '0') * painot[k % 3];
            Assert.Equal((10 - summa % 10) % 10, viite[viite.Length - 1] - '0');
            List<Laskutapahtuma> tallennetut = new BillingTransactionService2().haeLaskuilla(new List<Lasku> { lasku });
            Assert.Single(tallennetut);
            Assert.Equal(24.8, tallennetut[0].Hinta, 3);
        }
    }

    [Fact]
    public void PaidButtonAddsTheShortfallAsPaymentAndReminderIsSaved()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Maksaja");
            Laskutapahtuma lt = LomakeApu.UusiRivi(a, 0, 50.0, "Hoito");
            InvoiceForm f = avaaLasku(a, new List<Laskutapahtuma> { lt });
            painaValilehdella(f, 0, "button_tallenna");
            Lasku lasku = laskuAsiakkaalle(a);

            painaValilehdella(f, 1, "button_maksettu");
            List<Maksusuoritus> maksut = new MaksusuoritusLokaaliDAO().haeLaskulla(lasku.Lasku_id);
            Assert.Single(maksut);
            Assert.Equal(50.0, maksut[0].Summa, 3);
            Assert.True(lasku.maksettuKokonaan(maksut, new BillingTransactionService2().haeLaskuilla(new List<Lasku> { lasku })));

            painaValilehdella(f, 3, "buttonHuomautusUusi");
            LomakeApu.Kentta<TextBox>(f, "textHuomautusViesti").Text = "Muistutus maksusta";
            painaValilehdella(f, 0, "button_tallenna");
            f.Close();
            Assert.Contains(new MaksuhuomautusLokaaliDAO().annaKaikki(), m => m.Lasku_id == lasku.Lasku_id && m.Viesti == "Muistutus maksusta");
            // Saving again adds no second payment.
            Assert.Single(new MaksusuoritusLokaaliDAO().haeLaskulla(lasku.Lasku_id));
        }
    }

    [Theory]
    [InlineData("vapauta")]
    [InlineData("poista")]
    public void DeletingAnInvoiceFreesOrDeletesItsLines(string valinta)
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Poistettava");
            Laskutapahtuma lt = LomakeApu.UusiRivi(a, 0, 10.0, "Rivi");
            InvoiceForm f = avaaLasku(a, new List<Laskutapahtuma> { lt });
            painaValilehdella(f, 0, "button_tallenna");
            Lasku lasku = laskuAsiakkaalle(a);

            apu.Vastaa(valinta);
            painaValilehdella(f, 0, "button_poista");

            Assert.Null(laskuAsiakkaalle(a));
            Laskutapahtuma rivi = new BillingTransactionService2().haeAsiakkaalla(a.Asiakas_id).Find(x => x.Laskutapahtuma_id == lt.Laskutapahtuma_id);
            if (valinta == "vapauta")
            {
                Assert.Equal(0, rivi.Lasku_id);
                Assert.Equal(0, rivi.Poistettu);
            }
            else
            {
                Assert.True(rivi == null || rivi.Poistettu == 1);
            }
        }
    }

    [Fact]
    public void InvoicePrintsOnOnePageWithTheTransferSlip()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Tulostettava");
            Lasku lasku = new Lasku();
            lasku.Asiakas_id = a.Asiakas_id;
            lasku.Paivamaara = DateTime.Today;
            lasku.Erapaiva = DateTime.Today.AddDays(14);
            lasku.Tilinumero = Settings.Account1Number;
            lasku.Viitenumero = "0";
            new LaskuLokaaliDAO().tallenna(lasku);
            lasku.lisaaViitenumero();
            List<Laskutapahtuma> rivit = new List<Laskutapahtuma> { LomakeApu.UusiRivi(a, lasku.Lasku_id, 62.0, "Fysioterapia") };

            Bitmap sivu = new Bitmap(827, 1169);
            using (Graphics g = Graphics.FromImage(sivu))
            {
                g.Clear(Color.White);
                PrintPageEventArgs e = new PrintPageEventArgs(g, new Rectangle(40, 40, 747, 1089), new Rectangle(0, 0, 827, 1169), new PageSettings());
                lasku.tulostaLasku(e, a, null, rivit, new List<Maksusuoritus>());
                Assert.False(e.HasMorePages);
            }
            // Something is drawn in the address block, the line table and the transfer slip.
            Assert.True(musteella(sivu, new Rectangle(60, 150, 300, 80)));
            Assert.True(musteella(sivu, new Rectangle(30, 300, 760, 100)));
            Assert.True(musteella(sivu, new Rectangle(0, 1169 - 400, 827, 320)));
        }
    }

    [Fact]
    public void PrintedInvoiceShowsItsReferenceNumberOnThePage()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Paperille");
            InvoiceForm f = avaaLasku(a, new List<Laskutapahtuma> { LomakeApu.UusiRivi(a, 0, 62.0, "Fysioterapia") });
            painaValilehdella(f, 0, "button_tallenna");
            string ps = LomakeApu.tulostimelle(e => LomakeApu.Kutsu(f, "tulostaLasku", null, e));
            f.Close();
            Assert.Contains(laskuAsiakkaalle(a).tulostaViitenumero(), LomakeApu.sivunTekstit(ps));
        }
    }

    static bool musteella(Bitmap kuva, Rectangle alue)
    {
        for (int x = alue.Left; x < alue.Right; x += 2)
            for (int y = alue.Top; y < alue.Bottom; y += 2)
                if (kuva.GetPixel(x, y).GetBrightness() < 0.5f) return true;
        return false;
    }

    [Fact]
    public void LedgerFindsUnpaidInvoicesMarksThemSentAndSumsThem()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            string nimi = "Reskontra" + Guid.NewGuid().ToString("N").Substring(0, 6);
            Asiakas a = LomakeApu.UusiAsiakas(nimi);
            foreach (double hinta in new double[] { 124.0, 62.0 })
            {
                InvoiceForm f = avaaLasku(a, new List<Laskutapahtuma> { LomakeApu.UusiRivi(a, 0, hinta, "Rivi") });
                painaValilehdella(f, 0, "button_tallenna");
                f.Close();
            }

            LedgerForm reskontra = new LedgerForm(null);
            reskontra.Show();
            LomakeApu.Pumppaa();
            LomakeApu.Kentta<TextBox>(reskontra, "text_haku").Text = nimi;
            LomakeApu.Kentta<Button>(reskontra, "button_hae").PerformClick();
            LomakeApu.Pumppaa();
            DataGridView lista = LomakeApu.Kentta<DataGridView>(reskontra, "dataGridView1");
            Assert.Equal(2, lista.Rows.Count);

            LomakeApu.Kentta<Button>(reskontra, "button_valitse_kaikki").PerformClick();
            LomakeApu.Kentta<Button>(reskontra, "button_lahetetyiksi").PerformClick();
            LomakeApu.Pumppaa();
            Assert.All(new LaskuLokaaliDAO().annaKaikki().FindAll(l => l.Asiakas_id == a.Asiakas_id), l => Assert.Equal(1, l.Lahetetty));

            LomakeApu.Kentta<Button>(reskontra, "button_yhteenveto").PerformClick();
            LomakeApu.Pumppaa();
            LaskuYhteenvetolomake yhteenveto = null;
            foreach (Form f in Application.OpenForms) if (f is LaskuYhteenvetolomake) yhteenveto = (LaskuYhteenvetolomake)f;
            DataGridView summat = LomakeApu.Kentta<DataGridView>(yhteenveto, "dataGridView1");
            Assert.Equal("2", summat.Rows[0].Cells[1].Value);
            Assert.Equal("150,00", summat.Rows[3].Cells[1].Value);
            Assert.Equal("186,00", summat.Rows[5].Cells[1].Value);
            Assert.Equal("186,00", summat.Rows[7].Cells[1].Value);
            yhteenveto.Close();

            // Marked paid, they drop out of the default search for unpaid invoices.
            LomakeApu.Kentta<Button>(reskontra, "button_maksetuiksi").PerformClick();
            LomakeApu.Pumppaa();
            foreach (Lasku lasku in new LaskuLokaaliDAO().annaKaikki().FindAll(l => l.Asiakas_id == a.Asiakas_id))
                Assert.Single(new MaksusuoritusLokaaliDAO().haeLaskulla(lasku.Lasku_id));
            LomakeApu.Kentta<Button>(reskontra, "button_hae").PerformClick();
            LomakeApu.Pumppaa();
            Assert.Equal(0, lista.Rows.Count);
            reskontra.Close();
        }
    }

    [Fact]
    public void SummaryRightAfterMarkingPaidCountsTheNewPayments()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            string nimi = "Maksettava" + Guid.NewGuid().ToString("N").Substring(0, 6);
            Asiakas a = LomakeApu.UusiAsiakas(nimi);
            InvoiceForm f = avaaLasku(a, new List<Laskutapahtuma> { LomakeApu.UusiRivi(a, 0, 80.0, "Rivi") });
            painaValilehdella(f, 0, "button_tallenna");
            f.Close();

            LedgerForm reskontra = new LedgerForm(null);
            reskontra.Show();
            LomakeApu.Pumppaa();
            LomakeApu.Kentta<TextBox>(reskontra, "text_haku").Text = nimi;
            foreach (string nappi in new[] { "button_hae", "button_valitse_kaikki", "button_maksetuiksi", "button_yhteenveto" })
                LomakeApu.Kentta<Button>(reskontra, nappi).PerformClick();
            LomakeApu.Pumppaa();
            LaskuYhteenvetolomake yhteenveto = Application.OpenForms.OfType<LaskuYhteenvetolomake>().Last();
            DataGridView summat = LomakeApu.Kentta<DataGridView>(yhteenveto, "dataGridView1");
            Assert.Equal("1", summat.Rows[1].Cells[1].Value);
            Assert.Equal("80,00", summat.Rows[6].Cells[1].Value);
            Assert.Equal("0,00", summat.Rows[7].Cells[1].Value);
            yhteenveto.Close();
            reskontra.Close();
        }
    }

    [Fact]
    public void TypingADescriptionOffersSavedTextsKeepsEveryLetterAndFillsThePickedOne()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Kirjoittaja");
            InvoiceForm f = avaaLasku(a, new List<Laskutapahtuma> { LomakeApu.UusiRivi(a, 0, 30.0, "Kotiharjoitteet") });
            painaValilehdella(f, 0, "button_tallenna");
            f.Close();

            // A new invoice, an MDI child of the main window as the program opens it.
            Form paaikkuna = new Form { IsMdiContainer = true };
            paaikkuna.Show();
            f = new InvoiceForm { MdiParent = paaikkuna, SelectedCustomer = a, SelectedTransactions = new List<Laskutapahtuma> { LomakeApu.UusiRivi(a, 0, 20.0, "") } };
            f.Show();
            LomakeApu.Pumppaa();
            DataGridView rivit = LomakeApu.Kentta<DataGridView>(f, "dataGridView1");
            rivit.CurrentCell = rivit.Rows[0].Cells["column_selite"];
            rivit.BeginEdit(true);
            // Each letter goes where a typed one goes: into the grid's editing control of the moment.
            foreach (char merkki in "Koti")
            {
                TextBox solu = (TextBox)rivit.EditingControl;
                solu.SelectedText = merkki.ToString();
                LomakeApu.Kutsu(solu, "OnKeyUp", new KeyEventArgs((Keys)char.ToUpper(merkki)));
                LomakeApu.Pumppaa();
            }
            Assert.Equal("Koti", rivit.EditingControl.Text);
            EhdotuksetLomake ehdottaja = LomakeApu.Kentta<EhdotuksetLomake>(f, "ehdottaja");
            ListBox lista = LomakeApu.Kentta<ListBox>(ehdottaja, "listEhdotukset");
            Assert.True(ehdottaja.Visible);
            Assert.Contains("Kotiharjoitteet", lista.Items.Cast<string>());

            lista.SelectedItem = "Kotiharjoitteet";
            LomakeApu.Kutsu(ehdottaja, "ListEhdotuksetClick", lista, EventArgs.Empty);
            LomakeApu.Pumppaa();
            Assert.Equal("Kotiharjoitteet", rivit.Rows[0].Cells["column_selite"].Value);
            paaikkuna.Close();
        }
    }

    [Fact]
    public void EmailWithAttachmentIsDeliveredThroughTheSmtpStandIn()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            string kansio = Path.Combine(Path.GetTempPath(), "smtp" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(kansio);
            Process.Start("openssl", "req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=localhost -keyout \"" + kansio + "/key.pem\" -out \"" + kansio + "/cert.pem\"").WaitForExit();
            string palvelin = Path.Combine(juuri(), "stubs", "smtp", "smtp_server.py");
            int portti = 20000 + new Random().Next(20000);
            Process smtp = Process.Start("/usr/bin/python3", "\"" + palvelin + "\" 127.0.0.1 " + portti + " \"" + kansio + "/cert.pem\" \"" + kansio + "/key.pem\" \"" + kansio + "/posti\"");
            // The stand-in's certificate is its own; the test trusts it.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = (s, c, ch, v) => true;
            try
            {
                System.Threading.Thread.Sleep(2000);
                Settings.Mail_palvelin = "127.0.0.1";
                Settings.Mail_portti = portti;
                Settings.Mail_kayttaja = "klinikka";
                Settings.Mail_salasana = "salasana";
                Settings.Mail_lahettaja = "klinikka@localhost";
                string liite = Path.Combine(kansio, "Lasku.pdf");
                File.WriteAllText(liite, "%PDF-1.4");
                SahkopostiLomake lomake = new SahkopostiLomake(new string[,] { { "maija@localhost", liite } }, true);
                lomake.Show();
                LomakeApu.Pumppaa();
                LomakeApu.Kentta<TextBox>(lomake, "text_otsikko").Text = "Lasku";
                LomakeApu.Kentta<TextBox>(lomake, "text_viesti").Text = "Hei, liitteenä lasku.";
                LomakeApu.Kentta<Button>(lomake, "buttonLaheta").PerformClick();
                LomakeApu.Pumppaa();
                string[] postit = Directory.GetFiles(Path.Combine(kansio, "posti", "new"));
                Assert.Single(postit);
                string posti = File.ReadAllText(postit[0]);
                Assert.Contains("Subject: Lasku", posti);
                Assert.Contains("Lasku.pdf", posti);
            }
            finally
            {
                System.Net.ServicePointManager.ServerCertificateValidationCallback = null;
                smtp.Kill();
            }
        }
    }

    static string juuri()
    {
        string kansio = AppDomain.CurrentDomain.BaseDirectory;
        while (!File.Exists(Path.Combine(kansio, "stubs", "smtp", "smtp_server.py"))) kansio = Path.GetDirectoryName(kansio.TrimEnd('/'));
        return kansio;
    }
}
