/*
 * Reads and writes extra-service records (Lisapalvelu). Saving, updating, fetch-all and
 * fetch-newer go to a generic DAO, while haeKaynnilla runs its own NHibernate query with the same
 * transaction-retry and rollback pattern used in KayntiDAO.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class LisapalveluDAO : IAdditionalServiceManager
{
    private GeneerinenDAO<Lisapalvelu> genDao = new GeneerinenDAO<Lisapalvelu>();
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(LisapalveluDAO));
    public int tallenna(Lisapalvelu lisapalvelu)
    {
        return genDao.tallenna(lisapalvelu);
    }

    public void tallenna(List<Lisapalvelu> lista)
    {
        genDao.tallenna(lista);
    }

    public void paivita(Lisapalvelu lisapalvelu)
    {
        genDao.paivita(lisapalvelu);
    }

    public List<Lisapalvelu> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    /// <summary>
    /// Returns services whose Tapahtuma_id equals kaynti_id among rows with Tapahtuma_tyyppi 1.
    /// Deleted rows are excluded by the query itself, so no in-memory filter follows.
    /// </summary>
    public List<Lisapalvelu> haeKaynnilla(int kaynti_id)
    {
        List<Lisapalvelu> lisapalvelut = new List<Lisapalvelu>();
        NHibernate.ISession session = null;
        NHibernate.ITransaction tx = null;
        System.Collections.IList list;

        try
        {
            session = ServiceFactory.Session;
            // Up to two attempts to begin the transaction, with the reconnect routine on MainForm
            // called between them.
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
            NHibernate.IQuery kysely = session.CreateQuery("from " + typeof(Lisapalvelu).ToString() + " as lisapalvelu where lisapalvelu.Tapahtuma_tyyppi = 1 AND lisapalvelu.Poistettu = 0 AND lisapalvelu.Tapahtuma_id = ?")
            .SetParameter(0, kaynti_id, NHibernate.NHibernateUtil.Int32);
            list = kysely.List();
            tx.Commit();
        }
        catch (Exception e)
        {
            // Rolls back if a transaction began, disconnects and rethrows; the session is closed
            // in finally either way.
            if (tx != null)
                tx.Rollback();
            ServiceFactory.ResetSession();
            throw e;
        }
        finally
        {
            ServiceFactory.CloseSession();
        }

        // Copies the untyped IList into a typed list after the session is closed; an empty result
        // gives an empty list.
        foreach (Lisapalvelu p in list)
        {
            lisapalvelut.Add(p);
        }

        return lisapalvelut;
    }

    public List<Lisapalvelu> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }
}
