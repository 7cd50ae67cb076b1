using System;
using System.Collections.Generic;
using System.Data;
using log4net;
using asiakashallinta;

/// <summary>
/// Varaushaun (OpenForms2) kontrolleri: hakee varaukset asiakkaan tai työntekijän nimellä,
/// valinnaisesti aikaväliltä, ja etsii päällekkäiset varaukset.
/// </summary>
public class SearchController
{
    private static readonly ILog log = LogManager.GetLogger(typeof(SearchController));

    private OpenForms2 lomake;

    public SearchController(OpenForms2 lomake)
    {
        this.lomake = lomake;
    }

    /// <summary>
    /// Hakee varaukset ja näyttää ne lomakkeella.
    /// </summary>
    /// <param name="teksti">Hakusanat välilyönnein erotettuna; tyhjä hakee kaikki.</param>
    /// <param name="paallekkaiset">-1 tavallinen haku; 0 päällekkäiset löydettyjen kesken; 1 päällekkäiset kaikkiin varauksiin (hidas).</param>
    /// <param name="menneet">Näytetäänkö jo päättyneet varaukset.</param>
    /// <param name="tyontekija">Haetaanko työntekijän (eikä asiakkaan) nimellä.</param>
    /// <param name="poistetut">Näytetäänkö poistetut.</param>
    /// <param name="aikavali">Rajataanko haku aikaväliin alku - loppu.</param>
    public void haeVaraus(string teksti, int paallekkaiset, bool menneet, bool tyontekija, bool poistetut,
        bool aikavali, DateTime alku, DateTime loppu)
    {
        lomake.tietoaHaetaan();
        try
        {
            ReservationRepository dao = ServiceFactory.GetReservationRepository();
            string[] sanat = teksti.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            if (sanat.Length == 0)
            {
                sanat = new string[] { "" };
            }
            List<Varaus> loydetyt;
            if (aikavali)
            {
                loydetyt = dao.haeSanalla(sanat, alku, loppu, tyontekija, poistetut, null);
            }
            else
            {
                loydetyt = dao.haeSanalla(sanat, tyontekija, poistetut, null);
            }
            if (!menneet)
            {
                loydetyt.RemoveAll(delegate(Varaus v) { return v.Aika_paattyy < DateTime.Now; });
            }

            if (paallekkaiset >= 0)
            {
                lomake.asetaPaallekkaiset(haePaallekkaiset(loydetyt, paallekkaiset == 1, dao));
                return;
            }

            DataTable taulukko = Varaus.tableTyyppi();
            foreach (Varaus v in loydetyt)
            {
                taulukko.Rows.Add(v.annaDataRow(taulukko));
            }
            lomake.asetaDataTableDataGridiin(lisaaTyontekijaNimet(taulukko));
        }
        catch (Exception e)
        {
            log.Error(e.ToString());
            Huomiolomake huomio = new Huomiolomake(e);
            huomio.ShowDialog();
        }
        finally
        {
            lomake.tietoaEiHaeta();
        }
    }

    /// <summary>
    /// Palauttaa varaukset, jotka ovat päällekkäin saman työntekijän toisen voimassa olevan
    /// varauksen kanssa: joko löydettyjen kesken tai (kaikkiin) koko tietokannan varauksiin.
    /// </summary>
    private List<Varaus> haePaallekkaiset(List<Varaus> loydetyt, bool kaikkiin, ReservationRepository dao)
    {
        List<Varaus> paallekkaiset = new List<Varaus>();
        foreach (Varaus v in loydetyt)
        {
            if (v.Poistettu == 1)
            {
                continue;
            }
            List<Varaus> verrattavat = kaikkiin
                ? dao.haeSanalla(new string[] { "" }, v.Aika_alkaa, v.Aika_paattyy, false, false, null)
                : loydetyt;
            foreach (Varaus toinen in verrattavat)
            {
                if (toinen.Varaus_id != v.Varaus_id && toinen.Poistettu != 1 && toinen.Tyontekija_id == v.Tyontekija_id
                    && toinen.Aika_alkaa < v.Aika_paattyy && v.Aika_alkaa < toinen.Aika_paattyy)
                {
                    paallekkaiset.Add(v);
                    break;
                }
            }
        }
        return paallekkaiset;
    }

    /// <summary>
    /// Lisää varaustaulukkoon sarakkeen "tyontekijan_nimi".
    /// </summary>
    public DataTable lisaaTyontekijaNimet(DataTable taulukko)
    {
        taulukko.Columns.Add(new DataColumn("tyontekijan_nimi", typeof(string)));
        foreach (DataRow rivi in taulukko.Rows)
        {
            int id = Convert.ToInt32(rivi["tyontekija_id"]);
            rivi["tyontekijan_nimi"] = (id == 0 || id == -1) ? "" : ServiceFactory.annaTyontekijaStr(id);
        }
        return taulukko;
    }
}
