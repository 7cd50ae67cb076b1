/*
 * Handles Lahete objects. Plain saves, updates and reads go to one GeneerinenDAO, and a customer's
 * referrals with Poistettu 0 are read by an HQL query on the ServiceFactory session. The unpaid
 * share of Omavastuu is worked out in memory. For one referral, that share is Omavastuu minus the
 * summed Korvaus of those of its PalvelunToimenpide rows that are tied to a billed visit or to an
 * extra of a billed visit, floored at zero. A visit counts as billed when a Laskutapahtuma with
 * Tyyppi 1 and a nonzero Lasku_id names it. The list overload maps operations to their referrals
 * and adds up that figure once per referral.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using NHibernate;
using log4net;
using System.Data.SQLite;
using asiakashallinta;

public class ReferralService : IReferralService
{
    static readonly ILog log = LogManager.GetLogger(typeof(ReferralService));

    /// <summary>
    /// Plain saves, updates and reads of Lahete all go through this one DAO.
    /// </summary>
    GeneerinenDAO<Lahete> genDao = new GeneerinenDAO<Lahete>();
    public int tallenna(Lahete lahete)
    {
        return genDao.tallenna(lahete);
    }

    public void tallenna(List<Lahete> lahetteet)
    {
        genDao.tallenna(lahetteet);
    }

    public void paivita(Lahete lahete)
    {
        genDao.paivita(lahete);
    }

    public Lahete annaLahete(int lahete_id)
    {
        return genDao.annaIdlla(lahete_id);
    }

    public List<Lahete> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Lahete> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    /*
     * Hakee kaikki asiakkaan lähetteet joita ei ole poistettu
     */
    public List<Lahete> haeAsiakkaanLahetteet(int asiakas_id)
    {
        List<Lahete> lahetteet = new List<Lahete>();


        ISession session = null;
        ITransaction transaction = null;

        IList lahLista;

        try
        {
            session = ServiceFactory.Session;

            // Two attempts are made to begin a transaction; a failure is logged and followed by
            // MainForm.Instance.yhdistetaanUudelleen before the second try.
            for (int i = 0; i < 2; ++i)
            {
                try
                {
                    transaction = session.BeginTransaction();
                    break;
                }
                catch (Exception e)
                {
                    log.Error( e.Message );
                    MainForm.Instance.yhdistetaanUudelleen();
                }
            }

            ////////////////////////////////
            //  varsinainen prosessointi  //
            ////////////////////////////////

            lahLista = session.CreateQuery("from asiakashallinta.Lahete as lahete where lahete.Poistettu = 0 AND lahete.Asiakas_id = ?")
                .SetParameter(0, asiakas_id, NHibernate.NHibernateUtil.Int32 )
                .List();

            // The query above returns only rows of the given Asiakas_id with Poistettu 0.
            transaction.Commit();

        }
        catch (Exception e)
        {
            // The session is reset after the rollback so that the next call starts from a new
            // session.
            if (transaction != null) transaction.Rollback();
            ServiceFactory.ResetSession();
            throw e;
        }
        finally
        {
            // Closes the session on both paths; on failure this follows ResetSession.
            ServiceFactory.CloseSession();
        }

        // Runs only when the try block completed, so lahLista is assigned.
        foreach( Lahete lahete in lahLista )
        {
            lahetteet.Add(lahete);
        }
        return lahetteet;
    }

    /**
     * Annetaan lähetteen palauttaa jäljellä oleva maksamaton omavastuuosuus
     */
    public decimal annaMaksamatonOmavastuu(int lahete_id)
    {
        LahetteenToimenpideDAO lToimpDAO                    = new LahetteenToimenpideDAO();
        BillingTransactionService laskTapDAO                = new BillingTransactionService();
        KayntiDAO kayntiDAO                                 = new KayntiDAO();
        LisapalveluDAO lisaDAO                              = new LisapalveluDAO();
        PalvelunToimenpideDAO palToimDAO                    = new PalvelunToimenpideDAO();
        ReferralService lahDAO                              = new ReferralService();
        // The referral is read through a fresh ReferralService. Every other table below is loaded
        // in full and filtered in memory, so the cost grows with whole table sizes rather than
        // with this one referral.
        Lahete lahete                                       = lahDAO.annaLahete(lahete_id);

        List<LahetteenToimenpide>   ltiedot                 = new List<LahetteenToimenpide>();
        List<LahetteenToimenpide>   ltiedot2                = lToimpDAO.annaKaikki();
        List<Kaynti>                kayntitiedot            = kayntiDAO.annaKaikki();
        List<Kaynti>                kayntitiedotLaskutetut  = new List<Kaynti>();
        List<Laskutapahtuma>        ltapahtumat             = laskTapDAO.annaKaikki();
        List<Lisapalvelu>           lisapalvelutiedot       = lisaDAO.annaKaikki();
        List<Lisapalvelu>           lisatiedotLaskutetut    = new List<Lisapalvelu>();
        List<PalvelunToimenpide>    ptpiteet                = palToimDAO.annaKaikki();
        List<PalvelunToimenpide>    ptpiteetLaskutetut      = new List<PalvelunToimenpide>();

        // Keeps only the LahetteenToimenpide rows of this referral; they are the sole link between
        // the referral and the operations summed later.
        foreach( LahetteenToimenpide ltp in ltiedot2) 
        {
            if ( ltp.Lahete_id == lahete_id )
            {
                ltiedot.Add(ltp);
            }
        }


        /////////////////////////////////////////////////////////////////////
        // Saadaan listoiksi kaikki laskun maksukuitit ja niihin liittyvät //
        // käynnit ja lisäpalvelut                                         //
        /////////////////////////////////////////////////////////////////////

        foreach (Laskutapahtuma laskutapm in ltapahtumat)
        {
            /////////////////////////////
            // Valitaan maksuhyväksyntä //
            /////////////////////////////
            if (laskutapm.Tyyppi == 1 && laskutapm.Lasku_id != 0)
            {
                /////////////////////////////
                // Käydään läpi kaikki käynnit //
                /////////////////////////////
                foreach (Kaynti kaynti in kayntitiedot)
                {
                    /////////////////////////////////////////////////
                    // Jos maksusuorituksesta löytyy vastaava käynti //
                    /////////////////////////////////////////////////
                    if (laskutapm.Tapahtuma_id == kaynti.Kaynti_id)
                    {
                        /////////////////////////
                        // lisätään listoihin  //
                        /////////////////////////
                        kayntitiedotLaskutetut.Add(kaynti);
                    }
                }
            }
        }


        // Collects extras with Tapahtuma_tyyppi 1 that point at a billed visit. A visit listed
        // twice above, because two qualifying Laskutapahtuma rows name it, adds its extras twice;
        // the break-based matching below keeps this from counting an operation twice.
        foreach (Lisapalvelu lpv in lisapalvelutiedot)
        {
            foreach (Kaynti kaynti in kayntitiedotLaskutetut)
            {
                /////////////////////////////////////////////////////////
                // Jos lisäpalvelulla on vastaava käynti pääpalvelussa //
                /////////////////////////////////////////////////////////
                if (lpv.Tapahtuma_tyyppi == 1 && lpv.Tapahtuma_id == kaynti.Kaynti_id )
                {
                    /////////////////////////
                    // lisätään listoihin  //
                    /////////////////////////
                    lisatiedotLaskutetut.Add(lpv);
                }
            }
        }


        /////////////////////////////////////////////////////////////////////
        // Selvitellään mitkä lähetteen toimenpitet ovat tulleet laskutetuiksi //
        /////////////////////////////////////////////////////////////////////

        foreach (PalvelunToimenpide ptpide in ptpiteet)
        {
            // Each PalvelunToimenpide is added at most once. The visit test runs first, the extra
            // test runs only if the visit test failed, and the scan of ltiedot stops at the first
            // billed match.
            bool oliLaskutettu = false;

            foreach (LahetteenToimenpide ltp in ltiedot)
            {
                if (ptpide.LahetteenToimenpide_id == ltp.Id)
                {
                    ////////////////////////////////////////
                    // Jos käyttäjä valitsi toimenpiteen  ///
                    // Käyntikokonaisuuksittain           ///
                    ////////////////////////////////////////
                    if (ptpide.Kaynti_id != 0)
                    {
                        // The operation counts as billed when its Kaynti_id is among the billed
                        // visits. Those visits were gathered with no customer filter, so only the
                        // ltiedot match above ties them to this referral.
                        foreach (Kaynti kaynti in kayntitiedotLaskutetut)
                        {
                            if (kaynti.Kaynti_id == ptpide.Kaynti_id)
                            {
                                ptpiteetLaskutetut.Add(ptpide);
                                oliLaskutettu = true;
                                break;
                            }
                        }
                    }
                    ////////////////////////////////////////
                    // Valitsi yksittäisen lisäpalvelun   ///
                    ////////////////////////////////////////
                    if (ptpide.Lisapalvelu_id != 0 && !oliLaskutettu)
                    {
                        // Reached when Lisapalvelu_id is nonzero and no billed visit matched; the
                        // id is compared against the billed extras gathered above.
                        foreach (Lisapalvelu lisa in lisatiedotLaskutetut)
                        {
                            if (lisa.Lisapalvelu_id == ptpide.Lisapalvelu_id)
                            {
                                ptpiteetLaskutetut.Add(ptpide);
                                oliLaskutettu = true;
                                break;
                            }
                        }
                    }
                }
                if (oliLaskutettu) 
                {
                    break;
                }
            }
        }
        
        decimal laskutettu = 0;
        foreach( PalvelunToimenpide pToim in ptpiteetLaskutetut)
        {
            // Convert.ToDecimal turns each Korvaus into a decimal before adding; for example,
            // billed operations with Korvaus 20 and 15 give 35.
            laskutettu = laskutettu + Convert.ToDecimal(pToim.Korvaus);
        }
        // Worked case: Omavastuu 50 with 35 billed leaves 15 open; 60 billed would give -10, which
        // the check below turns into 0.
        decimal avoin = (decimal)lahete.Omavastuu - laskutettu;
        if( avoin < 0 ) 
        {
            avoin = 0;
        }
        return avoin;
    }

    /*
     * Selvittää Yhteenlasketun maksamattoman omavastuun annetuilla palvelun toimenpiteillä.
     */
    public decimal annaMaksamatonOmavastuu(List<PalvelunToimenpide> pTpiteet)
    {
        // Distinct referral ids of the given operations, in first-seen order.
        List<int> lahetteet = new List<int>();
        decimal summa = 0;
        LahetteenToimenpideDAO ltpDAO = new LahetteenToimenpideDAO();
        foreach (PalvelunToimenpide pit1 in pTpiteet)
        {
            // Each operation costs one lookup of its LahetteenToimenpide by
            // LahetteenToimenpide_id.
            LahetteenToimenpide lTpide = ltpDAO.annaLahetteenToimenpide(pit1.LahetteenToimenpide_id);
            if (!lahetteet.Contains(lTpide.Lahete_id))
            {
                lahetteet.Add(lTpide.Lahete_id);
            }
        }
        // Each referral is counted once, and its figure covers all of its billed operations, not
        // only those in the list. Operations on referrals 3, 3 and 7 give the open amount of 3
        // plus that of 7, and an empty list gives 0.
        foreach (int lahtId in lahetteet)
        {
            summa += annaMaksamatonOmavastuu(lahtId);
        }

        return summa;
    }
}
