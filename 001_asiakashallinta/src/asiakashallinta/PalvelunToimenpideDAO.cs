/*
 * Data access for service actions (PalvelunToimenpide): plain saving and lookup go through a
 * generic DAO, and two methods gather the actions of visits. An action belongs to a visit either
 * directly through Kaynti_id or through an extra service whose Tapahtuma_id is that visit with
 * Tapahtuma_tyyppi 1. annaAsiakkaanPalvelunToimenpiteet joins these in memory for all of a
 * customer's visits, using the DAOs obtained from ServiceFactory. annaKaynninPalvelunToimenpiteet
 * asks the database for a single visit.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace asiakashallinta
{
    public class PalvelunToimenpideDAO : IPalvelunToimenpideDAO
    {
        private GeneerinenDAO<PalvelunToimenpide> genDao = new GeneerinenDAO<PalvelunToimenpide>();
        private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(PalvelunToimenpideDAO));

        public int tallenna(PalvelunToimenpide ltpide)
        {
            return genDao.tallenna(ltpide);
        }

        public void tallenna(List<PalvelunToimenpide> lista)
        {
            genDao.tallenna(lista);
        }

        public void paivita(PalvelunToimenpide ltpide)
        {
            genDao.paivita(ltpide);
        }

        /// <summary>
        /// Looks up the referral action this action points to through LahetteenToimenpide_id,
        /// creating a new LahetteenToimenpideDAO on each call.
        /// </summary>
        public LahetteenToimenpide annaLahetteenToimenpidePalvelunToimenpiteenPerusteella(PalvelunToimenpide pTpide)
        {
            LahetteenToimenpideDAO lDao = new LahetteenToimenpideDAO();
            return lDao.annaLahetteenToimenpide(pTpide.LahetteenToimenpide_id);
        }

        public List<PalvelunToimenpide> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public PalvelunToimenpide annaPalvelunToimenpide(int id)
        {
            return genDao.annaIdlla(id);
        }

        public List<PalvelunToimenpide> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }

        /// <summary>
        /// Loads the customer's undeleted visits, every extra service and every action, then
        /// matches them in nested loops, so the work grows with visits × services × actions.
        /// Results are grouped per visit, in the order haeAsiakkaalla returns the visits.
        /// </summary>
        public List<PalvelunToimenpide> annaAsiakkaanPalvelunToimenpiteet(int asiakas_id)
        {
            List<Kaynti> asiakkaanKaynnit = new List<Kaynti>(ServiceFactory.annaKayntiDAO().haeAsiakkaalla(asiakas_id));
            List<Lisapalvelu> kaikkiLisapalvelut = new List<Lisapalvelu>(ServiceFactory.annaLisapalveluDAO().annaKaikki());
            List<PalvelunToimenpide> kaikkiPTpiteet = new List<PalvelunToimenpide>(this.annaKaikki());
            List<PalvelunToimenpide> palvelunToimenpiteet = new List<PalvelunToimenpide>();
            foreach (Kaynti asiakkaanKaynti in asiakkaanKaynnit)
            {
                foreach (Lisapalvelu lp in kaikkiLisapalvelut)
                {
                    // Tapahtuma_id 0 is excluded, so services without an event are never matched.
                    // The event type and deletion of the service are checked here, as in the queries.
                    if (lp.Tapahtuma_id != 0 && lp.Tapahtuma_id == asiakkaanKaynti.Kaynti_id && lp.Tapahtuma_tyyppi == 1 && lp.Poistettu != 1)
                    {
                        foreach (PalvelunToimenpide pt in kaikkiPTpiteet)
                        {
                            // An action linked through an undeleted extra service of the visit is added.
                            if (pt.Lisapalvelu_id == lp.Lisapalvelu_id && pt.Poistettu == 0)
                            {
                                palvelunToimenpiteet.Add(pt);
                            }
                        }
                    }
                }

                // Direct links to the visit are added after the service-based ones; an action
                // matching both ways appears only once.
                foreach (PalvelunToimenpide pt in kaikkiPTpiteet)
                {
                    if (pt.Kaynti_id == asiakkaanKaynti.Kaynti_id && pt.Poistettu == 0 && !palvelunToimenpiteet.Contains(pt))
                    {
                        palvelunToimenpiteet.Add(pt);
                    }
                }
            }
            // An empty list results when the customer has no undeleted visits.
            return palvelunToimenpiteet;
        }

        /// <summary>
        /// Same set as the in-memory method for a single visit, but done in one query.
        /// </summary>
        public List<PalvelunToimenpide> annaKaynninPalvelunToimenpiteet(int kaynti_id)
        {
            List<PalvelunToimenpide> palvelunToimenpiteet = new List<PalvelunToimenpide>();
            NHibernate.ISession session = null;
            NHibernate.ITransaction tx = null;
            System.Collections.IList list;

            try
            {
                session = ServiceFactory.Session;
                // Same two-attempt transaction start as in KayntiDAO and LisapalveluDAO.
                for (int b = 0; b < 2; b++)
                {
                    try
                    {
                        tx = session.BeginTransaction();
                        break;
                    }
                    catch (Exception e1)
                    {
                        log.Error(e1.Message);
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }
                // Entity names are written out as strings instead of typeof(...).ToString(), so
                // they must be edited by hand if a class is renamed or moved. kaynti_id is put
                // straight into the text: for example, 5 gives pt.Kaynti_id = 5 or
                // pt.Lisapalvelu_id in (… lp.Tapahtuma_id = 5), which covers both kinds of link in
                // one query.
                string query = "from asiakashallinta.PalvelunToimenpide as pt where pt.Poistettu != 1 and (pt.Kaynti_id = "+kaynti_id+" or "+
                    "pt.Lisapalvelu_id in (select lp.Lisapalvelu_id from asiakashallinta.Lisapalvelu as lp where lp.Poistettu != 1 and lp.Tapahtuma_tyyppi = 1"+
                    " and lp.Tapahtuma_id = "+kaynti_id+"))";
                NHibernate.IQuery kysely = session.CreateQuery(query);
                list = kysely.List();
                tx.Commit();
            }
            catch (Exception e)
            {
                if (tx != null)
                    tx.Rollback();
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            // No Poistettu check is needed here, because the query already excludes deleted
            // actions and deleted services.
            foreach (PalvelunToimenpide p in list)
            {
                palvelunToimenpiteet.Add(p);
            }

            return palvelunToimenpiteet;
        }
    }
}
