using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Reflection;
using System.Windows.Forms;
using asiakashallinta;
using Xunit;

// Products, stock entry, selling, reversal, Kela direct-reimbursement claims and statistics.
public class StockKelaStatisticsTests
{
    static Tuote uusiTuote(string nimi, string hinta)
    {
        ProductForm lomake = new ProductForm();
        lomake.Show();
        LomakeApu.Pumppaa();
        LomakeApu.Kentta<Button>(lomake, "buttonLisaa").PerformClick();
        LomakeApu.Kentta<TextBox>(lomake, "textNimi").Text = nimi;
        LomakeApu.Kentta<NumericUpDown>(lomake, "numericAlv").Value = 24;
        LomakeApu.Kentta<TextBox>(lomake, "textHinta").Text = hinta;
        LomakeApu.Kentta<RadioButton>(lomake, "radio_aineellinen_1").Checked = true;
        LomakeApu.Kentta<Button>(lomake, "buttonTallenna").PerformClick();
        lomake.Close();
        return new TuoteLokaaliDAO().annaKaikki().Find(t => t.Nimi == nimi);
    }

    static Toimipiste uusiToimipiste()
    {
        Toimipiste tp = new Toimipiste();
        tp.Nimi = "Varasto" + Guid.NewGuid().ToString("N").Substring(0, 6);
        new ToimipisteLokaaliDAO().tallenna(tp);
        return tp;
    }

    static int saldo(Toimipiste tp, Tuote t)
    {
        Varasto v = Varasto.haeVarasto(tp.Toimipiste_id, t.Tuote_id, new VarastoLokaaliDAO().annaKaikki());
        return v == null ? 0 : v.Varastossa;
    }

    static void lisaaVarastoon(Toimipiste tp, Tuote t, int maara)
    {
        StockEntryForm lomake = new StockEntryForm(new List<Toimipiste> { tp }, new List<Tuote> { t });
        lomake.Show();
        LomakeApu.Pumppaa();
        LomakeApu.Kentta<NumericUpDown>(lomake, "numericMuutos").Value = maara;
        LomakeApu.Kentta<TextBox>(lomake, "textHinta").Text = "40,00";
        LomakeApu.Kentta<Button>(lomake, "buttonTallenna").PerformClick();
        lomake.Close();
    }

    static void myy(Toimipiste tp, Asiakas a, int maara)
    {
        SalesForm lomake = new SalesForm(new List<Toimipiste> { tp }, null);
        lomake.Show();
        LomakeApu.Pumppaa();
        lomake.SetCustomer(a);
        LomakeApu.Kentta<CheckBox>(lomake, "check_lasku").Checked = true;
        LomakeApu.Kentta<TextBox>(lomake, "textHinta").Text = "10,00";
        LomakeApu.Kentta<NumericUpDown>(lomake, "numericMaara").Value = maara;
        LomakeApu.Kentta<Button>(lomake, "buttonLisaa").PerformClick();
        LomakeApu.Kentta<Button>(lomake, "buttonMyy").PerformClick();
        LomakeApu.Pumppaa();
    }

    [Fact]
    public void ProductKeepsItsPriceAndVat()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            string nimi = "Voide" + Guid.NewGuid().ToString("N").Substring(0, 6);
            Tuote t = uusiTuote(nimi, "10,00");
            Assert.Equal(10.0, t.A_hinta, 3);
            Assert.Equal(24, t.Alv);

            ProductForm lomake = new ProductForm();
            lomake.Show();
            LomakeApu.Pumppaa();
            ComboBox tuotteet = LomakeApu.Kentta<ComboBox>(lomake, "comboTuote");
            tuotteet.SelectedIndex = tuotteet.Items.IndexOf(nimi);
            LomakeApu.Pumppaa();
            Assert.Equal("10,00", LomakeApu.Kentta<TextBox>(lomake, "textHinta").Text);
            Assert.Equal("8,06", LomakeApu.Kentta<TextBox>(lomake, "textVerotonHinta").Text);
            lomake.Close();
        }
    }

    [Fact]
    public void DemoStopsAddingProductsAtItsLimit()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            ProductForm lomake = new ProductForm();
            lomake.Show();
            LomakeApu.Pumppaa();
            ComboBox tuotteet = LomakeApu.Kentta<ComboBox>(lomake, "comboTuote");
            for (int i = tuotteet.Items.Count; i <= LicenseForm.DemoStockLimit; i++)
            {
                LomakeApu.Kentta<Button>(lomake, "buttonLisaa").PerformClick();
                LomakeApu.Pumppaa();
            }
            Assert.Equal(LicenseForm.DemoStockLimit, tuotteet.Items.Count);
            Assert.NotEmpty(apu.Viestit);
            lomake.Close();
        }
    }

    [Fact]
    public void StockEntrySaleAndOneReversal()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Ostaja");
            Toimipiste tp = uusiToimipiste();
            Tuote t = uusiTuote("Teippi" + Guid.NewGuid().ToString("N").Substring(0, 6), "10,00");
            lisaaVarastoon(tp, t, 5);
            Assert.Equal(5, saldo(tp, t));

            myy(tp, a, 2);
            Assert.Equal(3, saldo(tp, t));
            Varastotapahtuma myynti = new VarastotapahtumaLokaaliDAO().annaKaikki().Find(v => v.Tuote_id == t.Tuote_id && v.Muutos == -2);
            Assert.Equal(a.Asiakas_id, myynti.Asiakas_id);
            Laskutapahtuma rivi = new BillingTransactionService2().haeAsiakkaalla(a.Asiakas_id).Find(x => x.Tyyppi == 2);
            Assert.Equal(myynti.Varastotapa_id, rivi.Tapahtuma_id);
            Assert.Equal(20.0, rivi.Hinta, 3);

            // A service (not a physical product) that is marked deleted is not offered for sale.
            Tuote poistettu = new Tuote { Nimi = "Poistettu" + t.Nimi, Aineellinen = 0, Poistettu = 1 };
            new TuoteLokaaliDAO().tallenna(poistettu);
            SalesForm kassa = new SalesForm(new List<Toimipiste> { tp }, null);
            kassa.Show();
            LomakeApu.Pumppaa();
            Assert.Equal(-1, LomakeApu.Kentta<ComboBox>(kassa, "comboTuote").FindStringExact(poistettu.Nimi));
            kassa.Close();

            StockTransactionsForm loki = new StockTransactionsForm();
            loki.Show();
            LomakeApu.Pumppaa();
            LomakeApu.Kentta<Button>(loki, "buttonHae").PerformClick();
            DataGridView taulu = LomakeApu.Kentta<DataGridView>(loki, "dataGridView1");
            for (int kerta = 0; kerta < 2; kerta++)
            {
                foreach (DataGridViewRow r in taulu.Rows)
                    r.Selected = Convert.ToInt32(r.Cells[0].Value) == myynti.Varastotapa_id;
                apu.Vastaa("kylla");
                LomakeApu.Kentta<Button>(loki, "button_vastak").PerformClick();
                LomakeApu.Pumppaa();
            }
            loki.Close();
            // The second reversal of the same sale is refused.
            Assert.Equal(5, saldo(tp, t));
        }
    }

    [Fact]
    public void KelaClaimCollectsPendingRowsKeepsTheirLinksAndPrints()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            Asiakas a = LomakeApu.UusiAsiakas("Kela");
            SuorakorvausRivi odottava = new SuorakorvausRivi();
            odottava.Tyyppi = 4;
            odottava.Tapahtuma_id = 4242;
            odottava.Asiakas_id = a.Asiakas_id;
            odottava.Kustannukset = 100;
            odottava.Korvaus = 60;
            odottava.Omavastuu = 40;
            odottava.Kateismaksu_paiva = DateTime.Today;
            odottava.Tilisiirron_erapaiva = DateTime.Today.AddDays(14);
            new SuorakorvausriviLokaaliDAO().tallenna(odottava);

            Suorakorvauslomake lomake = new Suorakorvauslomake(null);
            lomake.Show();
            LomakeApu.Pumppaa();
            LomakeApu.Kentta<Button>(lomake, "button_lisaa_odottavat").PerformClick();
            LomakeApu.Kentta<Button>(lomake, "button_tallenna").PerformClick();
            LomakeApu.Pumppaa();

            SuorakorvausRivi tallennettu = new SuorakorvausriviLokaaliDAO().annaKaikki().Find(r => r.Suorakorvausrivi_id == odottava.Suorakorvausrivi_id);
            Assert.NotEqual(0, tallennettu.Suorakorvaus_id);
            Assert.Equal(4, tallennettu.Tyyppi);
            Assert.Equal(4242, tallennettu.Tapahtuma_id);
            Assert.DoesNotContain(new SuorakorvausriviLokaaliDAO().annaOdottavat(), r => r.Suorakorvausrivi_id == odottava.Suorakorvausrivi_id);

            // The demo refuses the print button; its page handler prints onto the printer's
            // landscape page: the page number and the account at their places on the form image.
            LomakeApu.Kentta<Button>(lomake, "button_tulosta").PerformClick();
            Assert.NotEmpty(apu.Viestit);
            typeof(Suorakorvauslomake).GetField("TulostusSivu", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(lomake, 1);
            string ps = LomakeApu.tulostimelle(e => { LomakeApu.Kutsu(lomake, "tulostaSuorakorvaus", null, e); Assert.False(e.HasMorePages); }, true);
            PointF sivu = LomakeApu.tekstinPaikka(ps, "1  /  1"), tili = LomakeApu.tekstinPaikka(ps, Settings.Account1Number);
            Assert.Equal(0.72 * 1060, sivu.X, 0);
            Assert.InRange(sivu.Y, 0.72 * 64, 0.72 * 80);
            Assert.Equal(0.72 * 10, tili.X, 0);
            Assert.InRange(tili.Y, 0.72 * 203, 0.72 * 219);
            lomake.Close();
        }
    }

    static void laskuRivilla(Asiakas a, DateTime paiva, double hinta)
    {
        Lasku lasku = new Lasku();
        lasku.Asiakas_id = a.Asiakas_id;
        lasku.Paivamaara = paiva;
        lasku.Erapaiva = paiva.AddDays(14);
        lasku.Viitenumero = "0";
        new LaskuLokaaliDAO().tallenna(lasku);
        LomakeApu.UusiRivi(a, lasku.Lasku_id, hinta, "Muu");
    }

    static List<string[]> tilasto(DateTime alku, DateTime loppu, bool kuukausittain)
    {
        StatisticsForm lomake = new StatisticsForm();
        lomake.Show();
        LomakeApu.Pumppaa();
        LomakeApu.Kentta<DateTimePicker>(lomake, "date_alku").Value = alku;
        LomakeApu.Kentta<DateTimePicker>(lomake, "date_loppu").Value = loppu;
        LomakeApu.Kentta<RadioButton>(lomake, kuukausittain ? "radio_kuukausittain" : "radio_paivittain").Checked = true;
        LomakeApu.Kentta<Button>(lomake, "button_hae").PerformClick();
        LomakeApu.Pumppaa();
        List<string[]> rivit = new List<string[]>();
        foreach (DataGridViewRow r in lomake.taulukko.Rows)
        {
            string[] rivi = new string[12];
            for (int i = 0; i < 12; i++) rivi[i] = Convert.ToString(r.Cells[i].Value);
            rivit.Add(rivi);
        }
        lomake.Close();
        return rivit;
    }

    [Fact]
    public void StatisticsByDayAndByMonthEndOnTheChosenDay()
    {
        using (LomakeApu apu = new LomakeApu())
        {
            // Visits and invoices of 2033 left by an earlier run are marked deleted first.
            KayntiLokaaliDAO kaynnit = new KayntiLokaaliDAO();
            foreach (Kaynti vanha in kaynnit.annaKaikki())
                if (vanha.Paivamaara.Year == 2033 && vanha.Poistettu == 0) { vanha.Poistettu = 1; kaynnit.paivita(vanha); }
            LaskuLokaaliDAO laskut = new LaskuLokaaliDAO();
            foreach (Lasku vanha in laskut.annaKaikki())
                if (vanha.Paivamaara.Year == 2033 && vanha.Poistettu == 0) { vanha.Poistettu = 1; laskut.paivita(vanha); }

            Asiakas a = LomakeApu.UusiAsiakas("Tilasto");
            Kaynti k = new Kaynti();
            k.Asiakas_id = a.Asiakas_id;
            k.Paivamaara = new DateTime(2033, 1, 10, 12, 0, 0);
            k.Kokonaishinta = 50;
            kaynnit.tallenna(k);
            laskuRivilla(a, new DateTime(2033, 1, 10), 30);
            laskuRivilla(a, new DateTime(2033, 1, 11), 20);
            laskuRivilla(a, new DateTime(2033, 2, 1), 5);

            List<string[]> paivat = tilasto(new DateTime(2033, 1, 10), new DateTime(2033, 1, 10), false);
            Assert.Equal(2, paivat.Count);
            Assert.Equal(new[] { "10.01.2033", "1", "50,00", "0", "0,00", "0", "0,00", "1", "30,00", "1", "1", "80,00" }, paivat[0]);
            Assert.Equal("80,00", paivat[1][11]);

            List<string[]> kuukaudet = tilasto(new DateTime(2033, 1, 1), new DateTime(2033, 1, 31), true);
            Assert.Equal(2, kuukaudet.Count);
            Assert.Equal("Tammikuu 2033", kuukaudet[0][0]);
            Assert.Equal("2", kuukaudet[0][7]);
            Assert.Equal("50,00", kuukaudet[0][8]);
            Assert.Equal("100,00", kuukaudet[1][11]);
        }
    }
}
