using System;
using System.Collections.Generic;
using System.Linq;
using asiakashallinta;
using Xunit;

// The local database, created on first use, through the classes that
// ServiceFactory hands out in demo (offline) mode.
public class PaikallinenTietokantaTests
{
    public PaikallinenTietokantaTests()
    {
        Testiymparisto.Alusta();
    }

    private static void TallennaJaLue<T>(T uusi, Func<T, int> tallenna, Func<List<T>> lue, Func<T, int> id, Func<T, string> tunniste)
    {
        tallenna(uusi);
        T luettu = lue().Single(x => id(x) == id(uusi));
        Assert.Equal(tunniste(uusi), tunniste(luettu));
    }

    [Fact]
    public void JokainenTietuelajiTallentuuJaLuetaan()
    {
        Assert.False(ServiceFactory.IsOnline);
        string t = Guid.NewGuid().ToString("N").Substring(0, 8);

        TallennaJaLue(new Asiakas { Etunimi = "Anna", Sukunimi = t }, ServiceFactory.GetCustomerRepository().tallenna, ServiceFactory.GetCustomerRepository().GetAll, x => x.Asiakas_id, x => x.Sukunimi);
        TallennaJaLue(new Tyontekija { Etunimi = "Timo", Sukunimi = t }, ServiceFactory.GetEmployeeRepository().tallenna, ServiceFactory.GetEmployeeRepository().annaKaikki, x => x.Tyontekija_id, x => x.Sukunimi);
        TallennaJaLue(new Toimipiste { Nimi = t }, ServiceFactory.GetToimipisteDAO().tallenna, ServiceFactory.GetToimipisteDAO().annaKaikki, x => x.Toimipiste_id, x => x.Nimi);
        TallennaJaLue(new Palvelu { Nimi = t }, ServiceFactory.annaPalveluDAO().tallenna, ServiceFactory.annaPalveluDAO().annaKaikki, x => x.Palvelu_id, x => x.Nimi);
        TallennaJaLue(new Palvelutyyppi { Nimi = t }, ServiceFactory.GetPalvelutyyppiDAO().tallenna, ServiceFactory.GetPalvelutyyppiDAO().annaKaikki, x => x.Palvelutyyppi_id, x => x.Nimi);
        TallennaJaLue(new Varaus { Teksti1 = t, Aika_alkaa = DateTime.Today.AddHours(9), Aika_paattyy = DateTime.Today.AddHours(10) }, ServiceFactory.GetReservationRepository().tallenna, () => ServiceFactory.GetReservationRepository().haeUudemmat(DateTime.MinValue), x => x.Varaus_id, x => x.Teksti1);
        TallennaJaLue(new Kaynti { Teksti1 = t, Paivamaara = DateTime.Today }, ServiceFactory.annaKayntiDAO().tallenna, ServiceFactory.annaKayntiDAO().annaKaikki, x => x.Kaynti_id, x => x.Teksti1);
        TallennaJaLue(new Lasku { Saaja = t }, ServiceFactory.GetInvoiceRepository().tallenna, ServiceFactory.GetInvoiceRepository().annaKaikki, x => x.Lasku_id, x => x.Saaja);
        TallennaJaLue(new Laskutapahtuma { Selite = t }, ServiceFactory.GetBillingTransactionService().tallenna, ServiceFactory.GetBillingTransactionService().annaKaikki, x => x.Laskutapahtuma_id, x => x.Selite);
        TallennaJaLue(new Maksusuoritus { Selite = t }, ServiceFactory.annaMaksusuoritusDAO().tallenna, ServiceFactory.annaMaksusuoritusDAO().annaKaikki, x => x.Id, x => x.Selite);
        TallennaJaLue(new Maksuhuomautus { Viesti = t }, ServiceFactory.annaMaksuhuomautusDAO().tallenna, ServiceFactory.annaMaksuhuomautusDAO().annaKaikki, x => x.Id, x => x.Viesti);
        TallennaJaLue(new Poissaolo { Lisatietoja = t, Alkaa = DateTime.Today, Paattyy = DateTime.Today.AddDays(1) }, ServiceFactory.annaPoissaoloDAO().tallenna, ServiceFactory.annaPoissaoloDAO().annaKaikki, x => x.Poissaolo_id, x => x.Lisatietoja);
        TallennaJaLue(new Tyoryhma { Ryhma_nimi = t }, ServiceFactory.GetTyoryhmaDAO().tallenna, ServiceFactory.GetTyoryhmaDAO().annaKaikki, x => x.Ryhma_id, x => x.Ryhma_nimi);
        TallennaJaLue(new Tyovuorolista { Nimi = t }, ServiceFactory.GetTyovuorolistaDAO().tallenna, ServiceFactory.GetTyovuorolistaDAO().annaKaikki, x => x.Tyovuoro_id, x => x.Nimi);
        TallennaJaLue(new Tyovuorovaihtoehto { Nimi = t }, ServiceFactory.GetTyovuorovaihtoehtoDAO().tallenna, ServiceFactory.GetTyovuorovaihtoehtoDAO().annaKaikki, x => x.Vaihtoehto_id, x => x.Nimi);
        TallennaJaLue(new Aukiolo { Toimipiste_id = 77 }, ServiceFactory.Aukiolot().tallenna, ServiceFactory.Aukiolot().annaKaikki, x => x.Aukiolo_id, x => x.Toimipiste_id.ToString());
        TallennaJaLue(new Tuote { Nimi = t }, ServiceFactory.GetTuoteDAO().tallenna, ServiceFactory.GetTuoteDAO().annaKaikki, x => x.Tuote_id, x => x.Nimi);
        TallennaJaLue(new Varasto { Tuote_id = 78 }, ServiceFactory.GetVarastoDAO().tallenna, ServiceFactory.GetVarastoDAO().annaKaikki, x => x.Varasto_id, x => x.Tuote_id.ToString());
        TallennaJaLue(new Varastotapahtuma { Selite = t }, ServiceFactory.GetVarastotapahtumaDAO().tallenna, ServiceFactory.GetVarastotapahtumaDAO().annaKaikki, x => x.Varastotapa_id, x => x.Selite);
        TallennaJaLue(new Asiakasryhma { Nimi = t }, ServiceFactory.GetCustomerGroupService().tallenna, ServiceFactory.GetCustomerGroupService().annaKaikki, x => x.Asiakasryhma_id, x => x.Nimi);
        TallennaJaLue(new Arvio { Teksti1 = t }, ServiceFactory.CreateEvaluationDao().tallenna, ServiceFactory.CreateEvaluationDao().annaKaikki, x => x.Arvio_id, x => x.Teksti1);
        TallennaJaLue(new Lausunto { Teksti1 = t }, ServiceFactory.GetLausuntoDao().tallenna, ServiceFactory.GetLausuntoDao().annaKaikki, x => x.Lausunto_id, x => x.Teksti1);
        TallennaJaLue(new Laakari { Nimi = t }, ServiceFactory.GetDoctorService().tallenna, ServiceFactory.GetDoctorService().annaKaikki, x => x.Laakari_id, x => x.Nimi);
        TallennaJaLue(new Lahete { Diagnoosit = t }, ServiceFactory.GetReferralService().tallenna, ServiceFactory.GetReferralService().annaKaikki, x => x.Lahete_id, x => x.Diagnoosit);
        TallennaJaLue(new Toimenpide { Nimi = t }, ServiceFactory.annaToimenpideDAO().tallenna, ServiceFactory.annaToimenpideDAO().annaKaikki, x => x.Id, x => x.Nimi);
        TallennaJaLue(new LahetteenToimenpide { Nimi = t }, ServiceFactory.annaLahetteenToimenpideDAO().tallenna, ServiceFactory.annaLahetteenToimenpideDAO().annaKaikki, x => x.Id, x => x.Nimi);
        TallennaJaLue(new PalvelunToimenpide { Nimi = t }, ServiceFactory.annaPalvelunToimenpideDAO().tallenna, ServiceFactory.annaPalvelunToimenpideDAO().annaKaikki, x => x.Id, x => x.Nimi);
        TallennaJaLue(new Lisapalvelu { Palvelu_id = 79 }, ServiceFactory.annaLisapalveluDAO().tallenna, ServiceFactory.annaLisapalveluDAO().annaKaikki, x => x.Lisapalvelu_id, x => x.Palvelu_id.ToString());
        TallennaJaLue(new Suorakorvaus { Osoite = t }, ServiceFactory.annaSuorakorvausDAO().tallenna, ServiceFactory.annaSuorakorvausDAO().annaKaikki, x => x.Suorakorvaus_id, x => x.Osoite);
        TallennaJaLue(new SuorakorvausRivi { Suorakorvaus_id = 80 }, ServiceFactory.annaSuorakorvausriviDAO().tallenna, ServiceFactory.annaSuorakorvausriviDAO().annaKaikki, x => x.Suorakorvausrivi_id, x => x.Suorakorvaus_id.ToString());
        TallennaJaLue(new MuistionSarake { Nimi = t }, ServiceFactory.annaGeneerinenDAO<MuistionSarake>().tallenna, ServiceFactory.annaGeneerinenDAO<MuistionSarake>().annaKaikki, x => x.Id, x => x.Nimi);
        TallennaJaLue(new MuistionRivi { Jarjestys = 81 }, ServiceFactory.annaGeneerinenDAO<MuistionRivi>().tallenna, ServiceFactory.annaGeneerinenDAO<MuistionRivi>().annaKaikki, x => x.Id, x => x.Jarjestys.ToString());
        TallennaJaLue(new MuistionSolu { Arvo = t }, ServiceFactory.annaGeneerinenDAO<MuistionSolu>().tallenna, ServiceFactory.annaGeneerinenDAO<MuistionSolu>().annaKaikki, x => x.Id, x => x.Arvo);
    }

    [Fact]
    public void UusiPaikallinenRiviSaaNegatiivisenValiaikaisenIdnJaAikaleiman()
    {
        IToimipisteDAO dao = ServiceFactory.GetToimipisteDAO();
        DateTime ennen = DateTime.Now.AddSeconds(-1);
        Toimipiste a = new Toimipiste { Nimi = "Ensimmäinen" };
        Toimipiste b = new Toimipiste { Nimi = "Toinen" };
        dao.tallenna(a);
        dao.tallenna(b);
        Assert.True(a.Toimipiste_id < 0);
        Assert.True(b.Toimipiste_id < a.Toimipiste_id);
        Assert.True(a.Aikatunniste >= ennen);

        // An update stamps the row again.
        Toimipiste luettu = dao.annaKaikki().Single(x => x.Toimipiste_id == a.Toimipiste_id);
        luettu.Aikatunniste = new DateTime(2001, 1, 1);
        luettu.Nimi = "Muutettu";
        dao.paivita(luettu);
        Toimipiste paivitetty = dao.annaKaikki().Single(x => x.Toimipiste_id == a.Toimipiste_id);
        Assert.Equal("Muutettu", paivitetty.Nimi);
        Assert.True(paivitetty.Aikatunniste >= ennen);
        Assert.Single(dao.haeUudemmat(paivitetty.Aikatunniste.AddSeconds(-1)), x => x.Toimipiste_id == a.Toimipiste_id);

        // A row that already has the server's id is saved again over itself, and the saves after it
        // are still there once the connection closes, as at the program's end.
        Toimipiste palvelimelta = new Toimipiste { Toimipiste_id = 5, Nimi = "Palvelimelta" };
        dao.tallenna(palvelimelta);
        palvelimelta.Nimi = "Päivitetty";
        dao.tallenna(palvelimelta);
        dao.tallenna(new Toimipiste { Nimi = "Seuraava" });
        TableGateway.CloseConnection();
        Assert.Equal("Päivitetty", dao.annaKaikki().Single(x => x.Toimipiste_id == 5).Nimi);
        Assert.Contains(dao.annaKaikki(), x => x.Nimi == "Seuraava");
    }

    [Fact]
    public void SanahakuVaatiiJokaisenSananJaPoistettuJaaHenkilotunnushaustaPois()
    {
        CustomerRepository2 dao = ServiceFactory.GetCustomerRepository();
        string suku = "Hakunen" + Guid.NewGuid().ToString("N").Substring(0, 6);
        dao.tallenna(new Asiakas { Etunimi = "Liisa", Sukunimi = suku, Teksti5 = "111111-111" + suku.Substring(7, 1) });
        dao.tallenna(new Asiakas { Etunimi = "Pekka", Sukunimi = suku });

        Assert.Equal(2, dao.haeSanalla(new[] { suku.ToLower() }, 0, null).Count);
        Assert.Equal("Liisa", dao.haeSanalla(new[] { "liisa", suku }, 0, null).Single().Etunimi);

        Asiakas liisa = dao.haeHenkilotunnuksella("111111-111" + suku.Substring(7, 1), 0, 7).Single();
        liisa.Poistettu = 1;
        dao.paivita(liisa);
        Assert.Empty(dao.haeHenkilotunnuksella("111111-111" + suku.Substring(7, 1), 0, 7));
        Assert.Equal(2, dao.haeSanalla(new[] { suku }, 0, null).Count);
    }

    [Fact]
    public void DemorajojenLaskentaLaskeeTaulunRivit()
    {
        TableGateway taulu = new TableGateway(Tuote.tableTyyppi().TableName);
        int ennen = taulu.CountRows();
        ServiceFactory.GetTuoteDAO().tallenna(new Tuote { Nimi = "Laskettava" });
        Assert.Equal(ennen + 1, taulu.CountRows());
    }
}
