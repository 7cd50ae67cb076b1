using System;
using System.Collections.Generic;
using System.Windows.Forms;
using log4net;
using asiakashallinta;

/// <summary>
/// Varausnäkymien pääkontrolleri. TabsForm luo tämän kerran; jokainen toimipisteen
/// varausnäkymä rekisteröityy tänne, ja kaikki varausten muutokset ja näkymien
/// päivitykset kulkevat tämän kautta (AppContext.Instance).
/// </summary>
public class AppContext
{
    private static readonly ILog log = LogManager.GetLogger(typeof(AppContext));

    /// <summary>Ohjelman ainoa varausnäkymien kontrolleri, null ennen kuin TabsForm on luotu.</summary>
    public static AppContext Instance;

    private TabsForm valilehdet;
    private MainForm paaikkuna;
    private List<ReservationViewController> nakymat = new List<ReservationViewController>();
    private DateTime valittuPaiva = DateTime.Today;
    // Näkymän suunta tai viikkonäkymä vaihtui: näkymät rakennetaan uudelleen seuraavassa päivityksessä.
    private bool nakymaVaihtui = false;
    // Voimassa olevien toimipisteiden määrä, kun välilehdet viimeksi luotiin.
    private int toimipisteita = 0;
    private bool paivitetaan = false;

    public AppContext(TabsForm valilehdet, MainForm paaikkuna)
    {
        this.valilehdet = valilehdet;
        this.paaikkuna = paaikkuna;
        Instance = this;
    }

    /// <summary>
    /// Luo välilehden jokaiselle toimipisteelle ja lataa niiden varaukset.
    /// </summary>
    public void Init()
    {
        BranchHours.muodostaTiedot(true);
        lataaValilehdet(ServiceFactory.GetBranches(true));
        Refresh();
    }

    /// <summary>Näkymät, yksi toimipistettä kohden.</summary>
    public List<ReservationViewController> Views
    {
        get { return nakymat; }
    }

    /// <summary>Kaikkien näkymien yhteinen valittu päivä.</summary>
    public DateTime ValittuPaiva
    {
        get { return valittuPaiva; }
    }

    public void RegisterReservationView(ReservationViewController nakyma)
    {
        nakymat.Add(nakyma);
    }

    /// <summary>
    /// Poistaa suljetun toimipisteen näkymän päivitettävien joukosta.
    /// </summary>
    public void paivitaTulela(int toimipiste_id)
    {
        nakymat.RemoveAll(delegate(ReservationViewController n) { return n.BranchId == toimipiste_id; });
    }

    /// <summary>
    /// Lisää välilehdet uusille toimipisteille ja poistaa poistettujen välilehdet.
    /// </summary>
    public void paivitaValilehdet()
    {
        List<Toimipiste> paikat = ServiceFactory.GetBranches(true);
        List<int> voimassa = new List<int>();
        foreach (Toimipiste t in paikat)
        {
            if (t.Poistettu != 1)
            {
                voimassa.Add(t.Toimipiste_id);
            }
        }
        bool muuttunut = voimassa.Count != toimipisteita;
        foreach (ReservationViewController n in nakymat)
        {
            if (!voimassa.Contains(n.BranchId))
            {
                muuttunut = true;
            }
        }
        if (!muuttunut)
        {
            return;
        }
        valilehdet.ClearTabs();
        nakymat.Clear();
        lataaValilehdet(paikat);
        Refresh();
    }

    private void lataaValilehdet(List<Toimipiste> paikat)
    {
        toimipisteita = 0;
        foreach (Toimipiste t in paikat)
        {
            if (t.Poistettu != 1)
            {
                toimipisteita++;
            }
        }
        valilehdet.LoadTabs(paikat);
    }

    /// <summary>
    /// Vaihtaa kaikkien näkymien päivän ja lataa sen varaukset.
    /// </summary>
    public void ChangeDate(DateTime paiva)
    {
        valittuPaiva = paiva.Date;
        foreach (ReservationViewController n in nakymat)
        {
            n.ShowDate(valittuPaiva);
        }
        Refresh();
    }

    /// <summary>
    /// Lataa kaikkien näkymien varaukset uudelleen tietokannasta.
    /// </summary>
    public void Refresh()
    {
        // Näkymän uudelleenrakennus valitsee työntekijän, mikä pyytää päivitystä: se sisältyy tähän.
        if (paivitetaan)
        {
            return;
        }
        paivitetaan = true;
        bool rakenna = nakymaVaihtui;
        nakymaVaihtui = false;
        ReservationView.NollaaTyovuorot();
        BranchHours.muodostaTiedot(true);
        foreach (ReservationViewController n in nakymat.ToArray())
        {
            if (n.Form == null || n.Form.IsDisposed || !n.Form.UpdatesEnabled)
            {
                continue;
            }
            try
            {
                if (rakenna)
                {
                    n.Form.RefreshView();
                }
                lataaNakyma(n);
            }
            catch (Exception e)
            {
                log.Error(e.ToString());
            }
        }
        paivitetaan = false;
    }

    /// <summary>
    /// Hakee näkymän toimipisteen varaukset, poissaolot sekä laskutetut ja käynneiksi
    /// kirjatut varaukset valitulta päivältä tai viikolta.
    /// </summary>
    private void lataaNakyma(ReservationViewController nakyma)
    {
        DateTime alku = valittuPaiva;
        DateTime loppu = alku.AddDays(1);
        if (Settings.WeekView)
        {
            alku = ReservationView.GetWeekStart(valittuPaiva);
            loppu = alku.AddDays(7);
        }
        ReservationRepository dao = ServiceFactory.GetReservationRepository();
        List<Varaus> varaukset = new List<Varaus>();
        foreach (Varaus v in dao.haeSanalla(new string[] { "" }, alku, loppu, false, true, null))
        {
            if (v.Toimipiste_id == nakyma.BranchId)
            {
                varaukset.Add(v);
            }
        }
        List<Poissaolo> poissaolot = new List<Poissaolo>();
        foreach (Poissaolo p in ServiceFactory.annaPoissaoloDAO().annaKaikki())
        {
            // Poissaolo on merkitty alkupäivälleen; loppupäivä on käytössä vain pidemmillä poissaoloilla.
            DateTime paattyy = p.Paattyy.Date > p.Alkaa.Date ? p.Paattyy.Date : p.Alkaa.Date;
            if (p.Poistettu == 0 && p.Alkaa.Date < loppu && paattyy >= alku)
            {
                poissaolot.Add(p);
            }
        }
        nakyma.Refresh(varaukset, poissaolot, dao.haeLaskutetutVaraukset(alku, loppu), dao.haeKayntiVaraukset(alku, loppu));
    }

    /// <summary>
    /// Näkymän suunta tai viikkonäkymä on vaihtumassa (Settings kutsuu ennen arvon vaihtoa).
    /// </summary>
    public void NakymaVaihtuu()
    {
        nakymaVaihtui = true;
    }

    /// <summary>
    /// Kun yhden näkymän solun leveys muuttuu, sama leveys asetetaan kaikkiin näkymiin.
    /// </summary>
    public void HidePanel()
    {
        foreach (ReservationViewController n in nakymat)
        {
            n.HidePanel();
        }
    }

    public void NotifyReservationSaved(Varaus varaus)
    {
        Refresh();
    }

    public void NotifyReservationRemoved(Varaus varaus)
    {
        Refresh();
    }

    /// <summary>
    /// Tallentaa varauksen (uusi tai siirretty) tarkistaen päällekkäisyydet ja päivittää näkymät.
    /// </summary>
    public void lisaaVaraus(Varaus varaus)
    {
        ReservationController kontrolleri = new ReservationController();
        kontrolleri.SaveReservation(varaus, null, null, null, false);
        Refresh();
    }

    /// <summary>
    /// Tallentaa tauot; päällekkäinen tauko jää tallentamatta ja siitä ilmoitetaan.
    /// </summary>
    public void ladataVaraukset(List<Varaus> varaukset)
    {
        ReservationController kontrolleri = new ReservationController();
        foreach (Varaus v in varaukset)
        {
            kontrolleri.SaveReservation(v, null, null, null, false);
        }
        Refresh();
    }

    /// <summary>
    /// Poistaa varauksen vahvistuksen jälkeen (myös toistuvat), ks. ReservationController.
    /// </summary>
    public void poistaVaraus(Varaus varaus)
    {
        ReservationController kontrolleri = new ReservationController();
        kontrolleri.DeleteReservation(varaus);
    }

    /// <summary>
    /// Pikavaraus: asiakas annetaan nimellä. Asiakaskorttiin liitettäessä käytetään
    /// samannimistä asiakasta, jos sellainen on yksi; muuten asiakas luodaan.
    /// </summary>
    public void pikavaraukset(Varaus varaus, string etunimi, string sukunimi, bool liitaKorttiin)
    {
        ReservationController kontrolleri = new ReservationController();
        Asiakas asiakas = null;
        if (liitaKorttiin)
        {
            List<Asiakas> loydetyt = new List<Asiakas>();
            foreach (Asiakas a in kontrolleri.SearchCustomers(etunimi, sukunimi, 0))
            {
                if (String.Equals(a.Etunimi, etunimi, StringComparison.CurrentCultureIgnoreCase)
                    && String.Equals(a.Sukunimi, sukunimi, StringComparison.CurrentCultureIgnoreCase))
                {
                    loydetyt.Add(a);
                }
            }
            if (loydetyt.Count == 1)
            {
                asiakas = loydetyt[0];
            }
        }
        if (asiakas == null)
        {
            asiakas = new Asiakas();
            asiakas.Asiakas_id = -1;
            asiakas.Etunimi = etunimi;
            asiakas.Sukunimi = sukunimi;
        }
        kontrolleri.SaveReservation(varaus, asiakas, ServiceFactory.annaTyontekija(varaus.Tyontekija_id), null, false);
        Refresh();
    }

    /// <summary>
    /// Siirtää näkymän varauksen toimipisteen välilehdelle, päivään ja kohtaan.
    /// </summary>
    public void mene(Varaus varaus)
    {
        valilehdet.SelectTab(ServiceFactory.annaToimipiste(varaus.Toimipiste_id).Nimi);
        ChangeDate(varaus.Aika_alkaa.Date);
        foreach (ReservationViewController n in nakymat)
        {
            if (n.BranchId == varaus.Toimipiste_id)
            {
                n.SelectSlot(varaus.Aika_alkaa, varaus.Tyontekija_id);
            }
        }
    }
}
