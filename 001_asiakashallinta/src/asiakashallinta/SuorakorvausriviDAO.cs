using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using NHibernate;
using log4net;
using NHibernate.Criterion;
using Utils.MessageBoxExLib;
using System.Windows.Forms;

namespace asiakashallinta
{
    /// <summary>
    /// Reads and writes SuorakorvausRivi rows. The simple operations pass straight to a
    /// GeneerinenDAO, while three query methods run their own HQL on the NHibernate session from
    /// ServiceFactory. Each query method takes ServiceFactory.Session, opens a transaction with one
    /// reconnect retry, runs the query, commits and copies the untyped result into a List. On any
    /// exception it rolls back, resets the session and rethrows. In every case its finally block
    /// closes the session.
    /// </summary>
    public class SuorakorvausriviDAO : ISuorakorvausRiviDAO
    {
        GeneerinenDAO<SuorakorvausRivi> genDao = new GeneerinenDAO<SuorakorvausRivi>();
        public SuorakorvausriviDAO() { }

        private static readonly ILog log = LogManager.GetLogger(typeof(SuorakorvausriviDAO));

        public int tallenna(SuorakorvausRivi suorakorvausrivi)
        {
            return genDao.tallenna(suorakorvausrivi);
        }

        public void tallenna(List<SuorakorvausRivi> suorakorvaukset)
        {
            genDao.tallenna(suorakorvaukset);
        }


        public void paivita(SuorakorvausRivi suorakorvausrivi)
        {
            genDao.paivita(suorakorvausrivi);
        }

        public List<SuorakorvausRivi> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        /// <summary>
        /// Returns the rows with Suorakorvaus_id 0 and Poistettu 0. When nothing matches, the
        /// result is an empty list, not null.
        /// </summary>
        public List<SuorakorvausRivi> annaOdottavat()
        {
            List<SuorakorvausRivi> suorakorvausrivit = new List<SuorakorvausRivi>();
            ISession session = null;
            ITransaction transaction = null;
            try
            {
                session = ServiceFactory.Session;
                // Makes at most two attempts to begin a transaction. A failure is logged and
                // MainForm.Instance.yhdistetaanUudelleen() is called before the next try, and
                // break leaves the loop on the first success.
                for (int sisUudell = 0; sisUudell < 2; sisUudell++)
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch (Exception r)
                    {
                        log.Error(r.Message);
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }
                // The HQL names the mapped class and its properties, not table columns, and both
                // filter values are literals in the query text.
                IList suorakorvausrivit_ = session.CreateQuery("from asiakashallinta.SuorakorvausRivi as suorakorvausrivi where suorakorvausrivi.Suorakorvaus_id = 0 and suorakorvausrivi.Poistettu = 0").List();
                transaction.Commit();
                // List() has already loaded the rows, so copying them into the typed list after
                // Commit does not run the query again.
                foreach (SuorakorvausRivi rivi in suorakorvausrivit_)
                    suorakorvausrivit.Add(rivi);
            }
            catch (Exception e) { 
                // The session is aborted after the rollback; the exception is then rethrown to
                // the caller, so nothing is shown to the user here.
                if (transaction != null)
                    transaction.Rollback();
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                // Also runs after the catch block, so a failed call first resets and then closes
                // the session before the exception reaches the caller.
                ServiceFactory.CloseSession();
            }
            return suorakorvausrivit;
        }

        /// <summary>
        /// Returns non-deleted rows that match both Tyyppi and Tapahtuma_id. For example, tyyppi 2
        /// and id 15 select only rows with Tyyppi 2 and Tapahtuma_id 15. Both values are bound as
        /// named parameters rather than pasted into the query text.
        /// </summary>
        public List<SuorakorvausRivi> haeTapahtumalla(int tyyppi, int id)
        {
            List<SuorakorvausRivi> suorakorvausrivit = new List<SuorakorvausRivi>();
            ISession session = null;
            ITransaction transaction = null;


            try
            {
                session = ServiceFactory.Session;
                // Uses the same two-attempt transaction start as annaOdottavat.
                for (int sisUudell = 0; sisUudell < 2; sisUudell++)
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch (Exception r)
                    {
                        log.Error(r.Message);
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }
                IList suorakorvausrivit_ = session.CreateQuery("from asiakashallinta.SuorakorvausRivi as suorakorvausrivi where suorakorvausrivi.Tyyppi = :tyyppi and suorakorvausrivi.Tapahtuma_id = :id and suorakorvausrivi.Poistettu = 0")
                    .SetParameter("tyyppi", tyyppi)
                    .SetParameter("id", id)
                    .List();
                transaction.Commit();
                foreach (SuorakorvausRivi rivi in suorakorvausrivit_)
                    suorakorvausrivit.Add(rivi);
            }
            catch (Exception e)
            {
                // Rolls back only when a transaction was actually begun; an exception from
                // ServiceFactory.Session itself leaves transaction null.
                if (transaction != null)
                    transaction.Rollback();
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }

            return suorakorvausrivit;
        }

        public List<SuorakorvausRivi> haeUudemmat(DateTime timestamp)
        {
            return genDao.haeUudemmat(timestamp);
        }

        /// <summary>
        /// Returns the non-deleted rows whose Suorakorvaus_id equals id, so passing 0 selects the
        /// same rows as annaOdottavat.
        /// </summary>
        public List<SuorakorvausRivi> annaSuorakorvauksenRivit(int id)
        {

            List<SuorakorvausRivi> suorakorvausRivit = new List<SuorakorvausRivi>();
            ISession session = null;
            ITransaction transaction = null;
            try
            {
                session = ServiceFactory.Session;
                for (int sisUudell = 0; sisUudell < 2; sisUudell++)
                {
                    try
                    {
                        transaction = session.BeginTransaction();
                        break;
                    }
                    catch (Exception r)
                    {
                        log.Error(r.Message);
                        MainForm.Instance.yhdistetaanUudelleen();
                    }
                }
                IList suorakorvausRivit_ = session.CreateQuery("from asiakashallinta.SuorakorvausRivi as suorakorvausrivi where suorakorvausrivi.Suorakorvaus_id = :id and suorakorvausrivi.Poistettu = 0")
                    .SetParameter("id", id)
                    .List();
                transaction.Commit();
                foreach (SuorakorvausRivi rivi in suorakorvausRivit_)
                    suorakorvausRivit.Add(rivi);
            }
            catch (Exception e)
            {
                if (transaction != null)
                    transaction.Rollback();
                ServiceFactory.ResetSession();
                throw e;
            }
            finally
            {
                ServiceFactory.CloseSession();
            }
            return suorakorvausRivit;
        }
    }
}
