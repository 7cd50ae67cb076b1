using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using asiakashallinta;
using Xunit;
using static LomakeApu;

/// <summary>
/// Customers, visits and clinical records on the local database: the forms are
/// driven through their own handlers with their controls filled in, and every MessageBoxEx
/// dialog is answered by a timer that presses the named button.
/// </summary>
public class CustomersVisitsTests : IDisposable
{
    static Tyontekija terapeutti;
    static Palvelu palvelu;

    readonly Form paaikkuna;
    readonly LomakeApu apu = new LomakeApu();

    public CustomersVisitsTests()
    {
        if (MainForm.Instance == null)
            new MainForm();
        if (terapeutti == null)
        {
            terapeutti = new Tyontekija { Etunimi = "Tuula", Sukunimi = "Asiakastesti" };
            ServiceFactory.GetEmployeeRepository().tallenna(terapeutti);
            ServiceFactory.GetToimipisteDAO().tallenna(new Toimipiste { Nimi = "Asiakastestin toimipiste" });
            palvelu = new Palvelu { Nimi = "Fysioterapia 45 min", Hinta = 55 };
            ServiceFactory.annaPalveluDAO().tallenna(palvelu);
        }
        paaikkuna = new Form();
        paaikkuna.IsMdiContainer = true;
        paaikkuna.Show();
    }

    public void Dispose()
    {
        foreach (Form f in new List<Form>(paaikkuna.MdiChildren))
            f.Close();
        paaikkuna.Close();
        paaikkuna.Dispose();
        apu.Dispose();
    }

    static void Paina(object o, string kasittelija)
    {
        o.GetType().GetMethod(kasittelija, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(o, new object[] { null, EventArgs.Empty });
    }

    static T Avoin<T>() where T : Form
    {
        foreach (Form f in Application.OpenForms) if (f is T) return (T)f;
        return null;
    }

    /// <summary>Prints a document's pages into bitmaps and returns how many pages there were.</summary>
    static int Tulosta(object lomake, string kasittelija)
    {
        MethodInfo m = lomake.GetType().GetMethod(kasittelija, BindingFlags.NonPublic | BindingFlags.Instance);
        int sivut = 0;
        bool lisaa = true;
        while (lisaa && sivut < 50)
        {
            using (Bitmap kuva = new Bitmap(850, 1100))
            using (Graphics g = Graphics.FromImage(kuva))
            {
                PrintPageEventArgs e = new PrintPageEventArgs(g, new Rectangle(100, 100, 650, 900), new Rectangle(0, 0, 850, 1100), new PageSettings());
                m.Invoke(lomake, new object[] { null, e });
                lisaa = e.HasMorePages;
                sivut++;
            }
        }
        return sivut;
    }

    /// <summary>The customer card as the program opens it: a new one, or the given customer's.</summary>
    CustomerForm Kortti(Asiakas a = null)
    {
        CustomerForm kortti = new CustomerForm();
        kortti.MdiParent = paaikkuna;
        if (a == null)
            kortti.OpenNew();
        else
            kortti.OpenExistingCustomer(a);
        Pumppaa();
        return kortti;
    }

    /// <summary>A new statement opened from the card's Lausunnot tab.</summary>
    static StatementForm UusiLausunto(CustomerForm kortti)
    {
        Paina(kortti, "Button_lausunto_uusiClick");
        Pumppaa();
        return Avoin<StatementForm>();
    }

    Asiakas TallennaAsiakas(string etunimi, string sukunimi, string hetu)
    {
        Asiakas a = new Asiakas();
        a.Etunimi = etunimi; a.Sukunimi = sukunimi; a.Teksti5 = hetu;
        new CustomerDao().tallenna(a);
        return a;
    }

    static List<Asiakas> Hae(string nimi)
    {
        return new CustomerDao().haeSanalla(new string[] { nimi }, 0, new List<int>());
    }

    [Fact]
    public void NewCustomerIsSavedAndFoundAgainInTheSearch()
    {
        CustomerForm kortti = Kortti();
        ((TextBox)Kentta(kortti, "boxi_etunimi")).Text = "Aino";
        ((TextBox)Kentta(kortti, "boxi_sukunimi")).Text = "Hakulainen";
        ((TextBox)Kentta(kortti, "boxi_puhelinnumero")).Text = "040 123 4567";
        apu.Vastaa("sulje");
        Paina(kortti, "Nappula_talletaClick");
        Pumppaa();

        Assert.True(kortti.IsDisposed);
        CustomerSearchForm haku = CustomerSearchForm.OpenInstance ?? new CustomerSearchForm();
        haku.MdiParent = paaikkuna;
        haku.Show();
        ((TextBox)Kentta(haku, "boxi_hakuteksti")).Text = "Hakulainen";
        Paina(haku, "Nappula_haeClick");
        Pumppaa();
        DataGridView taulukko = (DataGridView)Kentta(haku, "dataGrid_asiakas");
        Assert.Equal(1, taulukko.Rows.Count);
        Assert.Equal("040 123 4567", Hae("Hakulainen")[0].Puhelinnumero);
        haku.Close();
    }

    [Fact]
    public void MissingNamesAndAUsedPersonalIdAreRefused()
    {
        TallennaAsiakas("Ville", "Vanha", "121270-111H");
        CustomerForm kortti = Kortti();
        ((TextBox)Kentta(kortti, "boxi_sukunimi")).Text = "Nimeton";
        Paina(kortti, "Nappula_talletaClick");
        Pumppaa();
        Assert.Empty(Hae("Nimeton"));

        ((TextBox)Kentta(kortti, "boxi_etunimi")).Text = "Toinen";
        ((TextBox)Kentta(kortti, "boxi_syntymavuosi")).Text = "121270-111H";
        apu.Viestit.Clear();
        Paina(kortti, "Nappula_talletaClick");
        Pumppaa();
        Assert.Empty(Hae("Nimeton"));
        Assert.Equal(Translator.Translate("Asiakaslomake", "vanha_henkilotunnus"), apu.Viestit.Single());
        kortti.Close();
    }

    [Fact]
    public void SuggestionsWhileTypingListSimilarCustomers()
    {
        TallennaAsiakas("Ennustettava", "Esimerkki", "");
        CustomerForm kortti = Kortti();
        ((TextBox)Kentta(kortti, "boxi_etunimi")).Text = "Ennust";
        Pumppaa();
        ListBox ehdotukset = (ListBox)Kentta(kortti, "boxi_asiakaslista");
        Assert.Equal(1, ehdotukset.Items.Count);
        Assert.Contains("Ennustettava Esimerkki", ehdotukset.GetItemText(ehdotukset.Items[0]));

        // A double-click opens the suggested customer in the card.
        ehdotukset.SelectedIndex = 0;
        Paina(kortti, "asiakasListaTuplaClick");
        Pumppaa();
        Assert.Equal("Esimerkki", ((TextBox)Kentta(kortti, "boxi_sukunimi")).Text);
        kortti.Close();
    }

    [Fact]
    public void CustomerIsDeletedAndRestoredFromTheCard()
    {
        Asiakas a = TallennaAsiakas("Poistuva", "Poistola", "");
        CustomerForm kortti = Kortti(a);
        apu.Vastaa("kylla");
        Paina(kortti, "Nappula_poistaClick");
        Pumppaa();
        Assert.Equal(1, new CustomerDao().annaAsiakas(a.Asiakas_id).Poistettu);

        kortti = Kortti(new CustomerDao().annaAsiakas(a.Asiakas_id));
        Assert.Equal(Translator.Translate("Asiakaslomake", "button_palauta"), ((Button)Kentta(kortti, "nappula_tallenna")).Text);
        apu.Vastaa("sulje");
        Paina(kortti, "Nappula_talletaClick");
        Pumppaa();
        Assert.Equal(0, new CustomerDao().annaAsiakas(a.Asiakas_id).Poistettu);
    }

    [Fact]
    public void DemoInstallRefusesCustomersPastItsLimit()
    {
        TableGateway asiakkaat = new TableGateway("asiakkaat");
        while (asiakkaat.CountRows() < LicenseForm.DemoCustomerLimit)
            TallennaAsiakas("Demo", "Rajatesti", "");
        try
        {
            CustomerForm kortti = Kortti();
            ((TextBox)Kentta(kortti, "boxi_etunimi")).Text = "Yksi";
            ((TextBox)Kentta(kortti, "boxi_sukunimi")).Text = "Liikaa";
            // The limit is told in a plain MessageBox, which the helper closes.
            Paina(kortti, "Nappula_talletaClick");
            Pumppaa();
            Assert.Empty(Hae("Liikaa"));
        }
        finally
        {
            asiakkaat.Delete("sukunimi = 'Rajatesti'");
        }
    }

    [Fact]
    public void VisitMadeFromABookingCarriesItsDataAndIsEditedAndDeleted()
    {
        Asiakas a = TallennaAsiakas("Kalle", "Kavija", "");
        DateTime alkaa = new DateTime(2026, 3, 5, 10, 30, 0);
        VisitForm lomake = new VisitForm();
        lomake.MdiParent = paaikkuna;
        lomake.OpenNew();
        lomake.ladataTiedot(a.Asiakas_id, terapeutti.Tyontekija_id, ServiceFactory.GetBranches(true)[0].Toimipiste_id, palvelu.Palvelu_id, 77, alkaa, 49.5);
        Pumppaa();
        apu.Vastaa("sulje");
        Paina(lomake, "Button_tallennaClick");
        Pumppaa();

        List<Kaynti> kaynnit = ServiceFactory.annaKayntiDAO().haeAsiakkaalla(a.Asiakas_id);
        Assert.Single(kaynnit);
        Kaynti k = kaynnit[0];
        Assert.Equal(terapeutti.Tyontekija_id, k.Tyontekija_id);
        Assert.Equal(palvelu.Palvelu_id, k.Palvelu_id);
        Assert.Equal(alkaa, k.Paivamaara);
        Assert.Equal(49.5, k.Kokonaishinta);
        Assert.Equal(77, k.Luku2);
        // The visit gets its unbilled invoice line.
        Assert.Single(new BillingTransactionService2().haeKaynnilla(k.Kaynti_id));

        // A price that does not parse is refused, then a good one is saved over the old.
        VisitForm muokkaus = new VisitForm();
        muokkaus.MdiParent = paaikkuna;
        muokkaus.alustaVanha(k);
        Pumppaa();
        ((TextBox)Kentta(muokkaus, "text_hinta")).Text = "kymppi";
        apu.Viestit.Clear();
        Paina(muokkaus, "Button_tallennaClick");
        Pumppaa();
        Assert.Equal(49.5, ServiceFactory.annaKayntiDAO().annaKaynti(k.Kaynti_id).Kokonaishinta);
        Assert.Contains(Translator.Translate("Kaynti", "virheellinen_hinta"), apu.Viestit.Single());
        ((TextBox)Kentta(muokkaus, "text_hinta")).Text = "60,25";
        apu.Vastaa("tarkastele");
        Paina(muokkaus, "Button_tallennaClick");
        Pumppaa();
        Assert.Equal(60.25, ServiceFactory.annaKayntiDAO().annaKaynti(k.Kaynti_id).Kokonaishinta);

        // "tarkastele" opened the saved visit in a new window of the main window; delete it from there.
        VisitForm avattu = MainForm.Instance.MdiChildren.OfType<VisitForm>().FirstOrDefault();
        Assert.NotNull(avattu);
        apu.Vastaa("kylla");
        Paina(avattu, "Button_poistaClick");
        Pumppaa();
        Assert.Empty(ServiceFactory.annaKayntiDAO().haeAsiakkaalla(a.Asiakas_id));
        avattu.Close();
    }

    [Fact]
    public void VisitSearchFindsByCustomerAndByTherapistWithinTheDates()
    {
        Asiakas a = TallennaAsiakas("Hilda", "Hakutesti", "");
        Kaynti k = new Kaynti();
        k.Asiakas_id = a.Asiakas_id; k.Tyontekija_id = terapeutti.Tyontekija_id; k.Palvelu_id = palvelu.Palvelu_id;
        k.Paivamaara = DateTime.Now.Date.AddHours(9);
        ServiceFactory.annaKayntiDAO().tallenna(k);

        VisitSearchForm haku = VisitSearchForm.Instance ?? new VisitSearchForm();
        haku.MdiParent = paaikkuna;
        haku.Show();
        DataGridView tulokset = (DataGridView)Kentta(haku, "dataGrid_kaynnit");
        ((TextBox)Kentta(haku, "text_hakusanat")).Text = "Hakutesti";
        Paina(haku, "Button_haeClick");
        Pumppaa();
        Assert.Equal(1, tulokset.Rows.Count);
        Assert.Contains("Asiakastesti", tulokset.Rows[0].Cells["hierojan_nimi"].Value.ToString());

        ((TextBox)Kentta(haku, "text_hakusanat")).Text = "Asiakastesti";
        Paina(haku, "Button_haeClick");
        Pumppaa();
        Assert.True(tulokset.Rows.Count >= 1);

        ((DateTimePicker)Kentta(haku, "date_loppu")).Value = DateTime.Now.AddDays(-2);
        ((DateTimePicker)Kentta(haku, "date_alku")).Value = DateTime.Now.AddDays(-9);
        ((TextBox)Kentta(haku, "text_hakusanat")).Text = "Hakutesti";
        Paina(haku, "Button_haeClick");
        Pumppaa();
        Assert.Equal(0, tulokset.Rows.Count);
        haku.Close();
    }

    [Fact]
    public void EvaluationAndStatementAreSavedFromTheCardAndTheStatementPrints()
    {
        Asiakas a = TallennaAsiakas("Arvo", "Arvioitava", "");
        CustomerForm kortti = Kortti(a);

        Paina(kortti, "Button_lisaa_arvioClick");
        Pumppaa();
        EvaluationForm arvio = Avoin<EvaluationForm>();
        ((TextBox)Kentta(arvio, LicenseForm.BusinessGroup == 2 ? "text_tab_teksti1" : "text_teksti1")).Text = "Alaselkäkipu";
        Paina(arvio, "Button_tallennaClick");
        Pumppaa();
        Assert.Equal("Alaselkäkipu", ServiceFactory.CreateEvaluationDao().haeAsiakkaanArviot(a.Asiakas_id)[0].Teksti1);
        Assert.Equal("Alaselkäkipu", ((TextBox)Kentta(kortti, "boxi_arvioteksti1")).Text);

        StatementForm lausunto = UusiLausunto(kortti);
        PrintableRichTextBox teksti = Kentta<PrintableRichTextBox>(lausunto, "richTextBox1");
        teksti.Text = string.Join("\n", Enumerable.Range(1, 81).Select(i => "rivi" + i + (i == 2 ? string.Concat(Enumerable.Repeat(" pitkä kappale", 40)) : "")));
        teksti.Select(0, 5);
        teksti.SelectionFont = new Font("Arial", 16, FontStyle.Bold);
        typeof(StatementForm).GetField("tyontekija", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(lausunto, terapeutti);
        typeof(StatementForm).GetField("sivuNro", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(lausunto, 1);
        // Every line prints once, over numbered pages, in the editor's fonts; the signature labels at the page's foot.
        List<string> sivut = new List<string>();
        for (bool lisaa = true; lisaa; )
            sivut.Add(tulostimelle(e => { Kutsu(lausunto, "tulostaLausunto", null, e); lisaa = e.HasMorePages; }));
        Assert.Equal(2, sivut.Count);
        List<string> tekstit = sivut.SelectMany(p => sivunTekstit(p)).ToList();
        Assert.All(Enumerable.Range(1, 81), i => Assert.Single(tekstit, t => Regex.IsMatch(t, "^rivi" + i + @"\b")));
        Assert.Equal(new[] { "1", "2" }, tekstit.Where(t => t == "1" || t == "2"));
        foreach (string nimi in new[] { "tulostus_paikka", "tulostus_hoitaja", "tulostus_paiva", "tulostus_allekirjoitus" })
            Assert.Contains(Translator.Translate("Lausuntolomake", nimi), sivunTekstit(sivut[1]));
        Func<string, float> koko = teksti => sivunTekstitPaikoin(sivut[0]).First(t => t.Item1 == teksti).Item3;
        Assert.True(koko("rivi1") > 1.8 * koko("rivi3"));
        Paina(lausunto, "Button_tallennaClick");
        Pumppaa();
        Assert.Single(ServiceFactory.GetLausuntoDao().haeAsiakkaanLausunnot(a.Asiakas_id));
        kortti.Close();
    }

    [Fact]
    public void SavedStatementReopensWithItsFontsAndKeepsThemWhenSavedAgain()
    {
        Asiakas a = TallennaAsiakas("Fontti", "Lausuttava", "");
        CustomerForm kortti = Kortti(a);
        StatementForm lausunto = UusiLausunto(kortti);
        PrintableRichTextBox teksti = Kentta<PrintableRichTextBox>(lausunto, "richTextBox1");
        teksti.Text = "Otsikko\nkursiivi";
        teksti.Select(0, 7);
        teksti.SelectionFont = new Font("DejaVu Serif", 18, FontStyle.Bold);
        teksti.Select(8, 8);
        teksti.SelectionFont = new Font("DejaVu Sans", 10, FontStyle.Italic);
        Paina(lausunto, "Button_tallennaClick");
        Pumppaa();
        // Avaa lausunto shows the fonts; saving from there, untouched, stores them again.
        for (int kerta = 0; kerta < 2; kerta++)
        {
            Paina(kortti, "Button_lausunto_avaaClick");
            Pumppaa();
            lausunto = Avoin<StatementForm>();
            teksti = Kentta<PrintableRichTextBox>(lausunto, "richTextBox1");
            teksti.Select(0, 1);
            Assert.Equal(new Font("DejaVu Serif", 18, FontStyle.Bold), teksti.SelectionFont);
            teksti.Select(8, 1);
            Assert.Equal(new Font("DejaVu Sans", 10, FontStyle.Italic), teksti.SelectionFont);
            Paina(lausunto, "Button_tallennaClick");
            Pumppaa();
        }
        Assert.Contains(@"\fs36\b Otsikko", ServiceFactory.GetLausuntoDao().haeAsiakkaanLausunnot(a.Asiakas_id)[0].Isoteksti1);
        kortti.Close();
    }

    [Fact]
    public void AStatementWordWiderThanTheLinePrintsWholeOverLinesWithinTheMargins()
    {
        CustomerForm kortti = Kortti(TallennaAsiakas("Pitka", "Osoite", ""));
        StatementForm lausunto = UusiLausunto(kortti);
        string osoite = "https://" + string.Concat(Enumerable.Repeat("esimerkki/", 14)) + "loppu";
        PrintableRichTextBox teksti = Kentta<PrintableRichTextBox>(lausunto, "richTextBox1");
        teksti.Text = "Katso " + osoite;
        teksti.Select(6, 1);
        FontFamily perhe = teksti.SelectionFont.FontFamily;
        typeof(StatementForm).GetField("tyontekija", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(lausunto, terapeutti);
        List<Tuple<string, PointF, float>> rivit = sivunTekstitPaikoin(tulostimelle(e => Kutsu(lausunto, "tulostaLausunto", null, e)))
            .SkipWhile(t => t.Item1 != "Katso ").Skip(1).TakeWhile(t => osoite.Contains(t.Item1)).ToList();
        Assert.Equal(osoite, string.Concat(rivit.Select(t => t.Item1)));
        Assert.True(rivit.Count > 1);
        // Each piece starts at the left margin (72 pt) and ends inside the right one (523 pt).
        using (Bitmap kuva = new Bitmap(1, 1))
        using (Graphics g = Graphics.FromImage(kuva))
            foreach (Tuple<string, PointF, float> t in rivit)
            {
                Assert.Equal(72, t.Item2.X, 0);
                Assert.InRange(t.Item2.X + g.MeasureString(t.Item1, new Font(perhe, t.Item3), PointF.Empty, StringFormat.GenericTypographic).Width * 72 / g.DpiX, 72, 523);
            }
        kortti.Close();
    }

    [Fact]
    public void ReferralWithItsDoctorFeedsTheVisitAndTheClaimForm()
    {
        Asiakas a = TallennaAsiakas("Leena", "Lahetetty", "");
        Toimenpide t = new Toimenpide(); t.Koodi = "FT02"; t.Nimi = "Fysioterapia 45 min"; t.Korvaus = 14;
        ServiceFactory.annaToimenpideDAO().tallenna(t);
        CustomerForm kortti = Kortti(a);

        DispatchForm lahete = new DispatchForm(kortti, a, null);
        lahete.MdiParent = paaikkuna;
        lahete.Show();
        Paina(lahete, "Button_uusi_laakariClick");
        Pumppaa();
        LaakariForm laakari = Avoin<LaakariForm>();
        ((TextBox)Kentta(laakari, "text_nimi")).Text = "Lääkäri Lauri";
        Paina(laakari, "Button_tallennaClick");
        Pumppaa();
        ComboBox diagnoosit = (ComboBox)Kentta(lahete, "combo_diagnoosi");
        diagnoosit.SelectedIndex = diagnoosit.FindString("M54.5");
        Paina(lahete, "Button_lisaa_diagnoosiClick");
        ComboBox toimenpiteet = (ComboBox)Kentta(lahete, "combo_toimenpide");
        toimenpiteet.SelectedIndex = toimenpiteet.FindString("FT02");
        Paina(lahete, "Button_lisaa_toimenpideClick");
        ((TextBox)Kentta(lahete, "text_omavastuu")).Text = "5";
        Paina(lahete, "Button_tallennaClick");
        Pumppaa();

        Lahete tallennettu = ServiceFactory.GetReferralService().haeAsiakkaanLahetteet(a.Asiakas_id)[0];
        Assert.Equal("M54.5", tallennettu.Diagnoosit);
        Assert.Equal("Lääkäri Lauri", ServiceFactory.GetDoctorService().annaLaakari(tallennettu.Laakari_id).Nimi);
        Assert.Equal(1, ((ListBox)Kentta(kortti, "list_lahetteet")).Items.Count);

        // The visit offers the referral's procedure; the one done is billed under the visit.
        VisitForm kaynti = new VisitForm();
        kaynti.MdiParent = paaikkuna;
        kaynti.OpenNew();
        kaynti.SetCustomer(a);
        ComboBox tekijat = (ComboBox)Kentta(kaynti, "combo_tyontekija");
        tekijat.SelectedIndex = tekijat.FindStringExact(terapeutti.ToString());
        ComboBox palvelut = (ComboBox)Kentta(kaynti, "combo_palvelu");
        palvelut.SelectedIndex = palvelut.FindStringExact(palvelu.ToString());
        CheckedListBox tehdyt = (CheckedListBox)Kentta(kaynti, "checkedList_toimenpiteet");
        Assert.Equal(1, tehdyt.Items.Count);
        tehdyt.SetItemChecked(0, true);
        apu.Vastaa("sulje");
        Paina(kaynti, "Button_tallennaClick");
        Pumppaa();

        // The claim form lists it with the visit's cost; the deductible not yet paid (5) is
        // taken off the reimbursement basis (14) before the rate.
        Fysioselvityslomake selvitys = new Fysioselvityslomake();
        selvitys.MdiParent = paaikkuna;
        selvitys.Show();
        selvitys.liitaAsiakas(a);
        Paina(selvitys, "Button_listaaClick");
        Pumppaa();
        Assert.Equal(1, ((DataGridView)Kentta(selvitys, "dataGridView1")).Rows.Count);
        Assert.Equal("55,00", ((Label)Kentta(selvitys, "label_kustannusYhtMaara")).Text);
        Assert.Equal(((14 - 5) * (double)Settings.Korvausprosentti).ToString("f2"), ((Label)Kentta(selvitys, "label_korvausMaara")).Text);
        // The print button starts from page 1; the claim is always two pages.
        typeof(Fysioselvityslomake).GetField("tulostusSivu", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(selvitys, 1);
        Assert.Equal(2, Tulosta(selvitys, "TulostaFysioselvitys"));
        // On the printer's page the name stands at its millimetres on the form (20 mm, 63 mm).
        typeof(Fysioselvityslomake).GetField("tulostusSivu", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(selvitys, 1);
        PointF nimi = tekstinPaikka(tulostimelle(e => Kutsu(selvitys, "TulostaFysioselvitys", null, e)), "Leena Lahetetty");
        Assert.Equal(20 * 72 / 25.4, nimi.X, 0);
        Assert.InRange(nimi.Y, 63 * 72 / 25.4, 68 * 72 / 25.4);
        selvitys.Close();
        kortti.Close();
    }

    [Fact]
    public void CustomerGroupIsAddedAndRenamed()
    {
        AsiakasryhmaForm ryhmat = new AsiakasryhmaForm();
        ryhmat.MdiParent = paaikkuna;
        ryhmat.Show();
        Pumppaa();
        ((TextBox)Kentta(ryhmat, "text_nimi")).Text = "Urheilijat";
        Paina(ryhmat, "Button_lisaaClick");
        ListBox lista = (ListBox)Kentta(ryhmat, "listBox1");
        lista.SelectedIndex = lista.FindStringExact("Urheilijat");
        ((TextBox)Kentta(ryhmat, "text_nimi")).Text = "Kilpaurheilijat";
        Paina(ryhmat, "Button_tallennaClick");
        Pumppaa();
        Assert.Contains(ServiceFactory.GetCustomerGroupService().annaKaikki(), r => r.Nimi == "Kilpaurheilijat");
        Assert.DoesNotContain(ServiceFactory.GetCustomerGroupService().annaKaikki(), r => r.Nimi == "Urheilijat");
        ryhmat.Close();
    }

    [Fact]
    public void StandardProceduresAreImportedAndEdited()
    {
        Toimenpiteetlomake lomake = new Toimenpiteetlomake();
        lomake.MdiParent = paaikkuna;
        lomake.Show();
        Pumppaa();
        apu.Vastaa("kylla");
        Paina(lomake, "Button_tuoVakiotClick");
        Pumppaa();
        Assert.Contains(ServiceFactory.annaToimenpideDAO().annaKaikki(), t => t.Koodi == "FT05" && t.Korvaus == 8);

        ListBox lista = (ListBox)Kentta(lomake, "listBox1");
        lista.SelectedIndex = lista.FindString("FT05");
        ((TextBox)Kentta(lomake, "textBox_korvaus")).Text = "9,5";
        Paina(lomake, "Button_tallennaClick");
        Assert.Contains(ServiceFactory.annaToimenpideDAO().annaKaikki(), t => t.Koodi == "FT05" && t.Korvaus == 9.5);

        // A sum that is not a number is not saved.
        ((TextBox)Kentta(lomake, "textBox_korvaus")).Text = "9,5 €";
        Paina(lomake, "Button_tallennaClick");
        Assert.Contains(ServiceFactory.annaToimenpideDAO().annaKaikki(), t => t.Koodi == "FT05" && t.Korvaus == 9.5);
        lomake.Close();
    }

    [Fact]
    public void NotesCellIsSavedAndReadBack()
    {
        MuistionSarake sarake = new MuistionSarake();
        sarake.Nimi = "Tehtävä";
        ServiceFactory.annaGeneerinenDAO<MuistionSarake>().tallenna(sarake);
        Muistiolomake muistio = new Muistiolomake();
        muistio.MdiParent = paaikkuna;
        muistio.Show();
        muistio.paivitaData();
        Paina(muistio, "Button_lisaa_riviClick");
        DataGridView taulukko = (DataGridView)Kentta(muistio, "dataGrid_muistio");
        int rivi = taulukko.Rows.Count - 1;
        taulukko.CurrentCell = taulukko.Rows[rivi].Cells["Tehtävä"];
        taulukko.BeginEdit(true);
        taulukko.EditingControl.Text = "Soita asiakkaalle";
        taulukko.EndEdit();
        Paina(muistio, "Button_tallennaClick");
        Pumppaa();

        DataTable luettu = ServiceFactory.annaMuistioDAO().lueMuistio();
        Assert.Contains(luettu.Rows.Cast<DataRow>(), r => ((MuistionSolu)r["Tehtävä"]).Arvo == "Soita asiakkaalle");
        muistio.Close();
    }

    [Fact]
    public void CardPrintsItsVisitsOverSeveralPages()
    {
        Asiakas a = TallennaAsiakas("Tuomas", "Tulostettava", "");
        for (int i = 0; i < 60; i++)
        {
            Kaynti k = new Kaynti();
            k.Asiakas_id = a.Asiakas_id; k.Tyontekija_id = terapeutti.Tyontekija_id; k.Palvelu_id = palvelu.Palvelu_id;
            k.Paivamaara = DateTime.Now.AddDays(-i); k.Teksti1 = "Hoito " + i;
            ServiceFactory.annaKayntiDAO().tallenna(k);
        }
        CustomerForm kortti = Kortti(a);
        ((CheckBox)Kentta(kortti, "check_tulosta_kaynnit")).Checked = true;
        ((CheckBox)Kentta(kortti, "check_kaynti_lisatiedot1")).Checked = true;
        Assert.True(Tulosta(kortti, "tulostaKorttiSivu") > 1);

        // Only the visits of the chosen date range are printed: one page.
        ((CheckBox)Kentta(kortti, "check_aikavali")).Checked = true;
        ((DateTimePicker)Kentta(kortti, "date_tulostus_alku")).Value = DateTime.Now.AddDays(-3);
        typeof(CustomerForm).GetField("alkuTulostettu", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(kortti, false);
        typeof(CustomerForm).GetField("kayntejaTulostettu", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(kortti, 0);
        Assert.Equal(1, Tulosta(kortti, "tulostaKorttiSivu"));
        kortti.Close();
    }

    [Fact]
    public void CardPrintShowsItsLinesAndPageNumberOnThePrinter()
    {
        Asiakas a = TallennaAsiakas("Paula", "Paperinen", "");
        a.Teksti1 = "Lateksiallergia";
        new CustomerDao().paivita(a);
        ServiceFactory.annaKayntiDAO().tallenna(new Kaynti { Asiakas_id = a.Asiakas_id, Tyontekija_id = terapeutti.Tyontekija_id,
            Palvelu_id = palvelu.Palvelu_id, Paivamaara = DateTime.Now, Teksti1 = "Hoito tehty" });
        ServiceFactory.CreateEvaluationDao().tallenna(new Arvio { Asiakas_id = a.Asiakas_id, Paivamaara = DateTime.Today, Teksti1 = "Alaselkäkipu" });
        CustomerForm kortti = Kortti(a);
        // As the user prints: on the print tab, with the extra info and the evaluation ticked.
        Kentta<TabControl>(kortti, "tabControl1").SelectedTab = Kentta<TabPage>(kortti, "tab_tulostus");
        Pumppaa();
        foreach (string tieto in new[] { "check_tulosta_kaynnit", "check_kaynti_lisatiedot1", "check_tulosta_lisatiedot", "check_tulosta_arvio" })
            ((CheckBox)Kentta(kortti, tieto)).Checked = true;
        Kentta<ListBox>(kortti, "list_arviot2").SelectedIndex = 0;
        List<string> tekstit = sivunTekstit(tulostimelle(e => Kutsu(kortti, "tulostaKorttiSivu", null, e)));
        Assert.Contains("Hoito tehty", tekstit);
        Assert.Contains("Lateksiallergia", tekstit);
        Assert.Contains("Arvio " + DateTime.Today.ToShortDateString(), tekstit);
        Assert.Contains("1", tekstit);
        kortti.Close();
    }

    [Fact]
    public void SearchFiltersBulkDeleteRestoreInvoicingAndAddressLabels()
    {
        Asiakas a1 = TallennaAsiakas("Eka", "Massatesti", "");
        Asiakas a2 = TallennaAsiakas("Toka", "Massatesti", "");
        a1.Osoite = "Katu 1, 00100 Helsinki";
        new CustomerDao().paivita(a1);
        Laskutapahtuma avoin = new Laskutapahtuma { Tyyppi = 0, Asiakas_id = a1.Asiakas_id, Hinta = 30, MaaraYht = 1, Selite = "Hoito" };
        ServiceFactory.GetBillingTransactionService().tallenna(avoin);

        CustomerSearchForm haku = CustomerSearchForm.OpenInstance ?? new CustomerSearchForm();
        haku.MdiParent = paaikkuna;
        haku.Show();
        DataGridView taulukko = (DataGridView)Kentta(haku, "dataGrid_asiakas");
        Action hae = delegate
        {
            ((TextBox)Kentta(haku, "boxi_hakuteksti")).Text = "Massatesti";
            Paina(haku, "Nappula_haeClick");
            Pumppaa();
        };
        hae();
        Assert.Equal(2, taulukko.Rows.Count);
        ((CheckBox)Kentta(haku, "check_laskuttamattomat")).Checked = true;
        hae();
        Assert.Equal(1, taulukko.Rows.Count);
        ((CheckBox)Kentta(haku, "check_laskuttamattomat")).Checked = false;

        // Address labels of the ticked customers: one page of 24 labels.
        hae();
        Paina(haku, "Button_valitse_kaikkiClick");
        List<Asiakas> tarroille = (List<Asiakas>)Kentta(haku, "tulostettavat");
        tarroille.Clear();
        tarroille.Add(a1);
        tarroille.Add(a2);
        typeof(CustomerSearchForm).GetField("tulostettuYhteensa", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(haku, 0);
        using (Bitmap kuva = new Bitmap(850, 1100))
        using (Graphics g = Graphics.FromImage(kuva))
        {
            PrintPageEventArgs sivu = new PrintPageEventArgs(g, new Rectangle(50, 50, 750, 1000), new Rectangle(0, 0, 850, 1100), new PageSettings());
            haku.PrintLabelPage(null, sivu);
            Assert.False(sivu.HasMorePages);
        }

        // Invoicing the ticked customers makes one invoice of the unbilled line.
        apu.Vastaa("ei");
        Paina(haku, "Button_laskutaClick");
        Pumppaa();
        Assert.NotEqual(0, ServiceFactory.GetBillingTransactionService().haeAsiakkaalla(a1.Asiakas_id).Single().Lasku_id);

        // Bulk delete and restore of the ticked customers.
        hae();
        Paina(haku, "Button_valitse_kaikkiClick");
        apu.Vastaa("kylla");
        Paina(haku, "Button_poista_asiakkaatClick");
        Pumppaa();
        Assert.Equal(1, new CustomerDao().annaAsiakas(a2.Asiakas_id).Poistettu);
        ((CheckBox)Kentta(haku, "check_normaalit")).Checked = false;
        ((CheckBox)Kentta(haku, "check_poistetut")).Checked = true;
        hae();
        Assert.Equal(2, taulukko.Rows.Count);
        Paina(haku, "Button_valitse_kaikkiClick");
        apu.Vastaa("kylla");
        Paina(haku, "ButtonPalautaClick");
        Pumppaa();
        Assert.Equal(0, new CustomerDao().annaAsiakas(a2.Asiakas_id).Poistettu);
        haku.Close();
    }

    [Fact]
    public void CardKeepsTheCustomersGroupWhenSavedAgain()
    {
        Asiakasryhma ryhma = new Asiakasryhma { Nimi = "Kuntoutujat" };
        ServiceFactory.GetCustomerGroupService().tallenna(ryhma);
        Asiakas a = TallennaAsiakas("Liisa", "Ryhmalainen", "");
        a.Luku2 = ryhma.Asiakasryhma_id;
        new CustomerDao().paivita(a);
        CustomerForm kortti = Kortti(a);
        ((TextBox)Kentta(kortti, "boxi_puhelinnumero")).Text = "050 765 4321";
        apu.Vastaa("sulje");
        Paina(kortti, "Nappula_talletaClick");
        Assert.Equal(ryhma.Asiakasryhma_id, new CustomerDao().annaAsiakas(a.Asiakas_id).Luku2);
    }

    [Fact]
    public void VisitsFromTheCardShowThereAndStayBilledAtTheirLastPrice()
    {
        Asiakas a = TallennaAsiakas("Veikko", "Veloitettava", "");
        CustomerForm kortti = Kortti(a);
        foreach (string hinta in new[] { "65", "50" })
        {
            apu.Vastaa("kylla", "sulje");
            Paina(kortti, "Nappula_kaynnin_lisaysClick");
            VisitForm uusi = MainForm.Instance.MdiChildren.OfType<VisitForm>().Single();
            ((ComboBox)Kentta(uusi, "combo_tyontekija")).SelectedIndex = 0;
            ((ComboBox)Kentta(uusi, "combo_palvelu")).SelectedIndex = 0;
            ((TextBox)Kentta(uusi, "text_hinta")).Text = hinta;
            Paina(uusi, "Button_tallennaClick");
            Pumppaa();
        }
        ListBox kaynnit = (ListBox)Kentta(kortti, "boxi_kaynnit");
        Assert.Equal(2, kaynnit.Items.Count);

        // The 65,00 visit is changed to 60,00 and the 50,00 visit is deleted.
        List<Kaynti> lista = (List<Kaynti>)Kentta(kortti, "kayntilista");
        kaynnit.SelectedIndex = lista.FindIndex(k => k.Kokonaishinta == 65);
        Paina(kortti, "Button_avaa_kayntiClick");
        ((TextBox)Kentta(Avoin<VisitForm>(), "text_hinta")).Text = "60";
        apu.Vastaa("sulje");
        Paina(Avoin<VisitForm>(), "Button_tallennaClick");
        kaynnit.SelectedIndex = lista.FindIndex(k => k.Kokonaishinta == 50);
        Paina(kortti, "Button_avaa_kayntiClick");
        apu.Vastaa("kylla");
        Paina(Avoin<VisitForm>(), "Button_poistaClick");
        Avoin<VisitForm>()?.Close();
        kortti.Close();
        Assert.Equal(60, ServiceFactory.GetBillingTransactionService().haeAsiakkaalla(a.Asiakas_id).Sum(l => l.Hinta * l.MaaraYht));
    }

    [Fact]
    public void ClaimFormMenuItemRefusesInTheDemo()
    {
        ToolStripMenuItem rekisterit = (ToolStripMenuItem)Kentta(MainForm.Instance, "menu_rekisterit");
        ToolStripMenuItem kohta = (ToolStripMenuItem)Kentta(MainForm.Instance, "menu_fysioselvitys");
        Assert.Contains(kohta, rekisterit.DropDownItems.Cast<ToolStripItem>());
        Assert.Equal(Translator.Translate("MainForm", "menu_fysioselvitys"), kohta.Text);
        kohta.PerformClick();
        Assert.Equal(Translator.Translate("Yleiset", "ei_oikeuksia"), apu.Viestit.Single());
        Assert.Null(Avoin<Fysioselvityslomake>());
    }
}
