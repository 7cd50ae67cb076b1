/*
 * Runs a customer search for a CustomerSearchForm. It marks the form as searching, splits the
 * search text into words, and then, depending on Kayttooikeudet.AsiakaskortistonTarkastelu(0),
 * either uses empty lists or loads matching customers and billing data from local repositories.
 * The customers are filtered by status, by group and, if asked, by unbilled transactions. They are
 * then sorted, converted to a DataTable and handed to the form together with the three count
 * lists. The searching state is cleared on both the success and the error path.
 */
using System;
using System.Collections.Generic;
using System.Data;
using log4net;
using asiakashallinta;

public class CustomerSearchPresenter
{
    /// <summary>
    /// Null after Detach. SearchCustomers uses it on its first line, so it must not run after
    /// Detach.
    /// </summary>
    private CustomerSearchForm liittyy;
    private static ILog log = LogManager.GetLogger(typeof(CustomerSearchPresenter));

    public CustomerSearchPresenter(CustomerSearchForm asiakashakulomake)
    {
        liittyy = asiakashakulomake;
    }

    // hakee ja näyttää asiakkaat 
    public void SearchCustomers(String hakuteksti, bool naytaNormaalit, bool naytaVahvistamattomat, bool naytaPoistetut, bool vainLaskuttamattomat, int aryhma_id)
    {
        liittyy.SetSearchingState();


        String[] apu_taulu;

        // Splitting on single spaces keeps empty words: "a  b" gives "a", "" and "b".
        apu_taulu = hakuteksti.Split(" ".ToCharArray());
        
        for (int i = 0; i < apu_taulu.Length; i++)
        {
            apu_taulu[i] = apu_taulu[i].Trim();
        }


        CustomerRepository2 asDao = ServiceFactory.AsiakkaatLokaali();
        IBillingTransactionService latapDao = ServiceFactory.LaskutapahtumatLokaali();

        List<Asiakas> tulokset = null;
        List<Laskutapahtuma> laskutapahtumat = null;
        List<LaskutettuVaraus> lvaraukset = null;
        List<LaskutettuVaraus> lkaynnit = null;
        List<LaskutettuVaraus> laskuttamattomat = null;

        List<int> _muut = null;

        try{

            // A result of 0 yields empty lists and makes no repository calls. A result of 1 with a
            // logged-in employee puts that employee's id in the list passed to haeSanalla; in
            // every other case the list stays empty.
            if (Kayttooikeudet.AsiakaskortistonTarkastelu(0) == 0)
            {
                tulokset = new List<Asiakas>();
                laskutapahtumat = new List<Laskutapahtuma>();
                lvaraukset = new List<LaskutettuVaraus>();
                lkaynnit = new List<LaskutettuVaraus>();
                laskuttamattomat = new List<LaskutettuVaraus>();
            }
            else
            {

                _muut = new List<int>();

                if ((Kayttooikeudet.AsiakaskortistonTarkastelu(0) == 1) && (ServiceFactory.KirjautunutTyontekija != null))
                {
                    _muut.Add(ServiceFactory.KirjautunutTyontekija.Tyontekija_id);
                }


                tulokset = asDao.haeSanalla(apu_taulu, 0, _muut);
                laskutapahtumat = latapDao.annaKaikki();
                lvaraukset = asDao.haeVaraustenMaara();
                lkaynnit = asDao.haeKayntienMaara();
                laskuttamattomat = asDao.haeLaskuttamattomienTapahtumienMaara();
            }

        }catch(Exception exi){
            log.Error(exi.ToString());
            Huomiolomake hu = new Huomiolomake(exi);
            hu.ShowDialog();
            liittyy.ClearSearchingState();
            return;
        }


        // filtteroi tuloksia asetettujen valintojen perusteella
        for (int j = 0; j < tulokset.Count; )
        {
            if ((tulokset[j].Poistettu == 1) && (!naytaPoistetut))
            {
                tulokset.RemoveAt(j);

            }
            else if ((tulokset[j].Poistettu == 0) && (!naytaNormaalit))
            {
                tulokset.RemoveAt(j);
            }
            else if ((tulokset[j].Poistettu == 2) && (!naytaVahvistamattomat))
            {
                tulokset.RemoveAt(j);
            }
            else if ((aryhma_id != 0) && (aryhma_id != tulokset[j].Luku2))
            {
                tulokset.RemoveAt(j);
            }
            else if (vainLaskuttamattomat == true)
            {
               
                // The customer is kept only if some transaction not marked Poistettu 1 belongs to
                // it and has Lasku_id 0.
                bool loytyy = false;

                foreach(Laskutapahtuma paskauusi in laskutapahtumat)
                {
                    if((paskauusi.Poistettu != 1) && (paskauusi.Asiakas_id == tulokset[j].Asiakas_id) && (paskauusi.Lasku_id == 0))
                    {
                        loytyy = true;
                        break;
                    }
                }

                if (loytyy)
                {
                    j++;
                }
                else
                {
                    tulokset.RemoveAt(j);
                }

            }
            else
            {
                j++;
            }
        }

        AppUtilities.SortAsiakasList(tulokset);
        
        DataTable asiakastaulu = AppUtilities.ToDataTable(tulokset);
        // näytä haetut asiakkaat

        liittyy.FillCustomerGrid(asiakastaulu, lvaraukset, lkaynnit, laskuttamattomat);

        liittyy.ClearSearchingState();
    }

    // tyhjennä tämä kontrolleri
    public void Detach()
    {
        liittyy = null;
    }
}
