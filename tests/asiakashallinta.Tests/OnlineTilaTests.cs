using System;
using System.Collections.Generic;
using System.Linq;
using asiakashallinta;
using MySql.Data.MySqlClient;
using Xunit;

// Online mode, which the licence allows only for licensed installs: these tests begin
// behind that check and select online mode themselves, against the MariaDB that .ci/run starts
// on this machine (database asiakashallinta_testi, schema tietokanta/mariadb.sql).
public class OnlineTilaTests : IDisposable
{
    public OnlineTilaTests()
    {
        Testiymparisto.Alusta();
        Verkkoon();
    }

    private static void Verkkoon()
    {
        Settings.Server = "127.0.0.1";
        Settings.Database = "asiakashallinta_testi";
        Settings.UserId = "asiakashallinta";
        Settings.Password = "testi";
        Settings.DatabaseThread = false;
        Assert.True(ServiceFactory.OpenConnection());
    }

    public void Dispose()
    {
        Settings.DatabaseThread = false;
        ServiceFactory.CloseConnection();
    }

    private static void TallennaPaivitaJaHae<T>(T uusi, IGeneerinenDAO<T> dao, Action<T> muuta, Func<T, string> tunniste) where T : Tietotyyppi, new()
    {
        dao.tallenna(uusi);
        Assert.True(uusi.annaId() > 0);
        DateTime tallennettu = dao.annaIdlla(uusi.annaId()).annaAikatunniste();

        muuta(uusi);
        dao.paivita(uusi);
        T luettu = dao.annaKaikki().Single(x => x.annaId() == uusi.annaId());
        Assert.Equal(tunniste(uusi), tunniste(luettu));
        Assert.Contains(dao.haeUudemmat(tallennettu.AddSeconds(-1)), x => x.annaId() == uusi.annaId());
        // The local database mirrors what was saved on the server.
        Assert.Equal(tunniste(uusi), tunniste(new GeneerinenLokaaliDAO<T>().annaIdlla(uusi.annaId())));
    }

    [Fact]
    public void JokainenTietuelajiTallentuuPalvelimelle()
    {
        string t = Guid.NewGuid().ToString("N").Substring(0, 8);
        TallennaPaivitaJaHae(new Asiakas { Etunimi = "Anna" }, ServiceFactory.annaGeneerinenDAO<Asiakas>(), x => x.Sukunimi = t, x => x.Sukunimi);
        TallennaPaivitaJaHae(new Tyontekija(), ServiceFactory.annaGeneerinenDAO<Tyontekija>(), x => x.Sukunimi = t, x => x.Sukunimi);
        TallennaPaivitaJaHae(new Toimipiste(), ServiceFactory.annaGeneerinenDAO<Toimipiste>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Palvelu(), ServiceFactory.annaGeneerinenDAO<Palvelu>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Palvelutyyppi(), ServiceFactory.annaGeneerinenDAO<Palvelutyyppi>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Varaus { Aika_alkaa = DateTime.Today.AddHours(9), Aika_paattyy = DateTime.Today.AddHours(10) }, ServiceFactory.annaGeneerinenDAO<Varaus>(), x => x.Teksti1 = t, x => x.Teksti1);
        TallennaPaivitaJaHae(new Kaynti { Paivamaara = DateTime.Today }, ServiceFactory.annaGeneerinenDAO<Kaynti>(), x => x.Teksti1 = t, x => x.Teksti1);
        TallennaPaivitaJaHae(new Lasku(), ServiceFactory.annaGeneerinenDAO<Lasku>(), x => x.Saaja = t, x => x.Saaja);
        TallennaPaivitaJaHae(new Laskutapahtuma(), ServiceFactory.annaGeneerinenDAO<Laskutapahtuma>(), x => x.Selite = t, x => x.Selite);
        TallennaPaivitaJaHae(new Maksusuoritus(), ServiceFactory.annaGeneerinenDAO<Maksusuoritus>(), x => x.Selite = t, x => x.Selite);
        TallennaPaivitaJaHae(new Maksuhuomautus(), ServiceFactory.annaGeneerinenDAO<Maksuhuomautus>(), x => x.Viesti = t, x => x.Viesti);
        TallennaPaivitaJaHae(new Poissaolo { Alkaa = DateTime.Today, Paattyy = DateTime.Today }, ServiceFactory.annaGeneerinenDAO<Poissaolo>(), x => x.Lisatietoja = t, x => x.Lisatietoja);
        TallennaPaivitaJaHae(new Tyoryhma(), ServiceFactory.annaGeneerinenDAO<Tyoryhma>(), x => x.Ryhma_nimi = t, x => x.Ryhma_nimi);
        TallennaPaivitaJaHae(new Tyovuorolista(), ServiceFactory.annaGeneerinenDAO<Tyovuorolista>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Tyovuorovaihtoehto(), ServiceFactory.annaGeneerinenDAO<Tyovuorovaihtoehto>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Aukiolo(), ServiceFactory.annaGeneerinenDAO<Aukiolo>(), x => x.Toimipiste_id = 5, x => x.Toimipiste_id.ToString());
        TallennaPaivitaJaHae(new Tuote(), ServiceFactory.annaGeneerinenDAO<Tuote>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Varasto(), ServiceFactory.annaGeneerinenDAO<Varasto>(), x => x.Tuote_id = 6, x => x.Tuote_id.ToString());
        TallennaPaivitaJaHae(new Varastotapahtuma(), ServiceFactory.annaGeneerinenDAO<Varastotapahtuma>(), x => x.Selite = t, x => x.Selite);
        TallennaPaivitaJaHae(new Asiakasryhma(), ServiceFactory.annaGeneerinenDAO<Asiakasryhma>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Arvio(), ServiceFactory.annaGeneerinenDAO<Arvio>(), x => x.Teksti1 = t, x => x.Teksti1);
        TallennaPaivitaJaHae(new Lausunto(), ServiceFactory.annaGeneerinenDAO<Lausunto>(), x => x.Teksti1 = t, x => x.Teksti1);
        TallennaPaivitaJaHae(new Laakari(), ServiceFactory.annaGeneerinenDAO<Laakari>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Lahete(), ServiceFactory.annaGeneerinenDAO<Lahete>(), x => x.Diagnoosit = t, x => x.Diagnoosit);
        TallennaPaivitaJaHae(new Toimenpide(), ServiceFactory.annaGeneerinenDAO<Toimenpide>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new LahetteenToimenpide(), ServiceFactory.annaGeneerinenDAO<LahetteenToimenpide>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new PalvelunToimenpide(), ServiceFactory.annaGeneerinenDAO<PalvelunToimenpide>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new Lisapalvelu(), ServiceFactory.annaGeneerinenDAO<Lisapalvelu>(), x => x.Palvelu_id = 7, x => x.Palvelu_id.ToString());
        TallennaPaivitaJaHae(new Suorakorvaus(), ServiceFactory.annaGeneerinenDAO<Suorakorvaus>(), x => x.Osoite = t, x => x.Osoite);
        TallennaPaivitaJaHae(new SuorakorvausRivi(), ServiceFactory.annaGeneerinenDAO<SuorakorvausRivi>(), x => x.Suorakorvaus_id = 8, x => x.Suorakorvaus_id.ToString());
        TallennaPaivitaJaHae(new MuistionSarake(), ServiceFactory.annaGeneerinenDAO<MuistionSarake>(), x => x.Nimi = t, x => x.Nimi);
        TallennaPaivitaJaHae(new MuistionRivi(), ServiceFactory.annaGeneerinenDAO<MuistionRivi>(), x => x.Jarjestys = 9, x => x.Jarjestys.ToString());
        TallennaPaivitaJaHae(new MuistionSolu(), ServiceFactory.annaGeneerinenDAO<MuistionSolu>(), x => x.Arvo = t, x => x.Arvo);
    }

    [Fact]
    public void PalvelimenHautJaKirjautuminen()
    {
        string suku = "Palvelin" + Guid.NewGuid().ToString("N").Substring(0, 6);
        CustomerRepository2 asiakkaat = ServiceFactory.GetCustomerRepository();
        Assert.IsType<CustomerRepository>(asiakkaat);
        asiakkaat.tallenna(new Asiakas { Etunimi = "Olli", Sukunimi = suku, Teksti5 = "020202-" + suku.Substring(8, 4) });
        asiakkaat.tallenna(new Asiakas { Etunimi = "Outi", Sukunimi = suku });
        Assert.Equal("Olli", asiakkaat.haeSanalla(new[] { "olli", suku }, 10, null).Single().Etunimi);
        Assert.Single(asiakkaat.haeHenkilotunnuksella("020202-" + suku.Substring(8, 4), 0, 7));

        EmployeeRepository tyontekijat = ServiceFactory.GetEmployeeRepository();
        Assert.IsType<EmployeeRepository2>(tyontekijat);
        tyontekijat.tallenna(new Tyontekija { Etunimi = "Eeva", Kayttajatunnus = suku, Salasana = AppUtilities.kryptaaSalasana("salainen") });
        Assert.Equal("Eeva", tyontekijat.kirjauduSisaan(suku, AppUtilities.kryptaaSalasana("salainen")).Etunimi);
        Assert.Null(tyontekijat.kirjauduSisaan(suku, AppUtilities.kryptaaSalasana("väärä")));
    }

    [Fact]
    public void KatkennutYhteysNollataanJaSeuraavaKutsuToimii()
    {
        IToimipisteDAO dao = ServiceFactory.GetToimipisteDAO();
        dao.annaKaikki();
        // Every open connection of the test user is cut, as when the server drops them.
        using (MySqlConnection yllapito = new MySqlConnection("Server=127.0.0.1;User ID=asiakashallinta;Password=testi;Pooling=false"))
        {
            yllapito.Open();
            List<long> idt = new List<long>();
            using (MySqlCommand kysely = new MySqlCommand("SELECT id FROM information_schema.PROCESSLIST WHERE user = 'asiakashallinta' AND id <> CONNECTION_ID()", yllapito))
            using (MySqlDataReader lukija = kysely.ExecuteReader())
                while (lukija.Read())
                    idt.Add(Convert.ToInt64(lukija[0]));
            foreach (long id in idt)
                new MySqlCommand("KILL " + id, yllapito).ExecuteNonQuery();
        }
        Toimipiste uusi = new Toimipiste { Nimi = "Yhteyden jälkeen" };
        try
        {
            dao.tallenna(uusi);
        }
        catch (Exception)
        {
            // The broken session is dropped; the save is tried again with a new one.
            uusi = new Toimipiste { Nimi = "Yhteyden jälkeen" };
            dao.tallenna(uusi);
        }
        Assert.True(uusi.Toimipiste_id > 0);
        Assert.Contains(dao.annaKaikki(), x => x.Toimipiste_id == uusi.Toimipiste_id);
    }

    /// <summary>Runs sql on the test database as the server's own user.</summary>
    private static void Palvelimella(string sql)
    {
        using (MySqlConnection yllapito = new MySqlConnection("Server=127.0.0.1;Database=asiakashallinta_testi;User ID=asiakashallinta;Password=testi;Pooling=false"))
        {
            yllapito.Open();
            new MySqlCommand(sql, yllapito).ExecuteNonQuery();
        }
    }

    [Fact]
    public void PalvelimenVirheNakyySellaisenaan()
    {
        // The server refuses a query (its table is away for the moment): the caller gets that
        // error, not one from rolling back on the session already dropped.
        Palvelimella("RENAME TABLE laskut TO laskut_pois");
        try
        {
            InvoiceRepository laskut = ServiceFactory.GetInvoiceRepository();
            Assert.IsAssignableFrom<NHibernate.ADOException>(Record.Exception(() => laskut.haeHakusanalla("")));
            Assert.IsAssignableFrom<NHibernate.ADOException>(Record.Exception(() => laskut.annaValilta("", DateTime.Today, DateTime.Today)));
        }
        finally
        {
            Palvelimella("RENAME TABLE laskut_pois TO laskut");
        }

        // The shift window shows the error and still opens when its groups can't be loaded.
        using (LomakeApu apu = new LomakeApu())
        {
            // The helper starts the test anew, offline; online mode is chosen again.
            Verkkoon();
            Palvelimella("RENAME TABLE tyoryhmat TO tyoryhmat_pois");
            try
            {
                using (WorkGroupForm lomake = new WorkGroupForm())
                    Assert.Single(apu.Viestit);
            }
            finally
            {
                Palvelimella("RENAME TABLE tyoryhmat_pois TO tyoryhmat");
            }
        }
    }

    [Fact]
    public void PuskuroidutRivitSynkronoidaanVierasavaimetUusittuina()
    {
        // Buffered ("kevyt") mode: saves go to the local database with the buffer mark.
        Settings.DatabaseThread = true;
        CustomerRepository2 asiakkaat = ServiceFactory.GetCustomerRepository();
        Assert.IsType<CustomerDao>(asiakkaat);
        Asiakas asiakas = new Asiakas { Etunimi = "Puskuri", Sukunimi = Guid.NewGuid().ToString("N").Substring(0, 8) };
        asiakkaat.tallenna(asiakas);
        Varaus varaus = new Varaus { Asiakas_id = asiakas.Asiakas_id, Aika_alkaa = DateTime.Today.AddHours(12), Aika_paattyy = DateTime.Today.AddHours(13) };
        ServiceFactory.GetReservationRepository().tallenna(varaus);
        Assert.True(asiakas.Asiakas_id < 0);
        Assert.Equal(asiakas.Asiakas_id, varaus.Asiakas_id);

        // A row changed on the server by another workstation comes down with the sync.
        Toimipiste muualta = new Toimipiste { Nimi = "Toiselta koneelta" };
        new GeneerinenDAO<Toimipiste>().tallennaLista(new List<Toimipiste> { muualta }, false);

        GeneerinenSynkro.tyhjennaPuskuri();

        Asiakas palvelimella = new GeneerinenDAO<Asiakas>().annaKaikki().Single(x => x.Sukunimi == asiakas.Sukunimi);
        Varaus varausPalvelimella = new GeneerinenDAO<Varaus>().annaKaikki().Single(x => x.Asiakas_id == palvelimella.Asiakas_id);
        Assert.True(palvelimella.Asiakas_id > 0);
        Assert.Equal(varaus.Aika_alkaa, varausPalvelimella.Aika_alkaa);

        // The buffered rows are replaced by the server's rows in the local database.
        List<Asiakas> paikalliset = new GeneerinenLokaaliDAO<Asiakas>().annaKaikki();
        Assert.DoesNotContain(paikalliset, x => x.Asiakas_id == asiakas.Asiakas_id);
        Assert.Contains(paikalliset, x => x.Asiakas_id == palvelimella.Asiakas_id);
        Assert.Contains(new GeneerinenLokaaliDAO<Varaus>().annaKaikki(), x => x.Varaus_id == varausPalvelimella.Varaus_id && x.Asiakas_id == palvelimella.Asiakas_id);
        Assert.Contains(new GeneerinenLokaaliDAO<Toimipiste>().annaKaikki(), x => x.Toimipiste_id == muualta.Toimipiste_id);
    }

    [Fact]
    public void EpaonnistunutSuoraTallennusLahetetaanMyohemmin()
    {
        // The server refuses the login: the save stays local with a temporary id ...
        Settings.Password = "väärä";
        ServiceFactory.ResetSession();
        Tyoryhma ryhma = new Tyoryhma { Ryhma_nimi = "Jälkikäteen " + Guid.NewGuid().ToString("N").Substring(0, 6) };
        Assert.ThrowsAny<Exception>(() => ServiceFactory.GetTyoryhmaDAO().tallenna(ryhma));
        Assert.True(ryhma.Ryhma_id < 0);

        // ... and is sent once the server answers again.
        Settings.Password = "testi";
        ServiceFactory.ResetSession();
        ServiceFactory.SendSingleEntries();
        Assert.Contains(new GeneerinenDAO<Tyoryhma>().annaKaikki(), x => x.Ryhma_nimi == ryhma.Ryhma_nimi && x.Ryhma_id > 0);
        Assert.DoesNotContain(new GeneerinenLokaaliDAO<Tyoryhma>().annaKaikki(), x => x.Ryhma_id == ryhma.Ryhma_id);
    }
}
