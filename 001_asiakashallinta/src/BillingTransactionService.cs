/*
 * Forwards save, update and read calls for Laskutapahtuma objects to one GeneerinenDAO. It also
 * runs two HQL queries directly on the NHibernate session taken from ServiceFactory. Both queries
 * follow the same order: take the session, try twice to begin a transaction, run the query,
 * commit, and call CloseSession in finally. On any error they roll back if a transaction exists,
 * reset the session and rethrow. Rows are copied into a typed list only after CloseSession has
 * run.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using NHibernate;
using log4net;
using System.Data.SQLite;
using asiakashallinta;

public class BillingTransactionService : IBillingTransactionService
{
    static readonly ILog log = LogManager.GetLogger(typeof(BillingTransactionService));
    /// <summary>
    /// Every method here except the two queries goes through this single DAO instance.
    /// </summary>
    GeneerinenDAO<Laskutapahtuma> genDao = new GeneerinenDAO<Laskutapahtuma>();
    public int tallenna(Laskutapahtuma laskutapahtuma)
    {
        return genDao.tallenna(laskutapahtuma);
    }

    public void tallenna(List<Laskutapahtuma> laskutapahtumat)
    {
        genDao.tallenna(laskutapahtumat);
    }

    public void paivita(Laskutapahtuma laskutapahtuma)
    {
        genDao.paivita(laskutapahtuma);
    }

    public List<Laskutapahtuma> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public Laskutapahtuma annaLaskutapa(int id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Laskutapahtuma> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    /**
     * Hakee laskuille maksuperusteet
     * */
    public List<Laskutapahtuma> haeLaskuilla(List<Lasku> laskut)
    {
        List<Laskutapahtuma> ltapahtumat = new List<Laskutapahtuma>();

        ISession session = null;
        ITransaction transaction = null;

        IList result;

        try
        {
            session = ServiceFactory.Session;

            // At most two attempts are made; a failed attempt is logged and followed by one
            // yhdistetaanUudelleen call. If both throw, transaction stays null, which the catch
            // block checks before rolling back.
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

            List<int> laskuIdt = new List<int>();
            // One id per Lasku, in input order; duplicate ids are passed on as they are.
            for (int i = 0; i < laskut.Count; ++i)
            {
                laskuIdt.Add(laskut[i].Lasku_id);
            }

            // Matches on the Lasku_id values gathered above, which are passed as one list
            // parameter; rows of any Poistettu value are returned.
            result = session.CreateQuery("from asiakashallinta.Laskutapahtuma as laskutapahtuma where laskutapahtuma.Lasku_id IN (:laskuIdt)")
                .SetParameterList("laskuIdt", laskuIdt)
                .List();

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
            // Runs on both paths, so on failure CloseSession comes after ResetSession.
            ServiceFactory.CloseSession();
        }

        // Reached only when the try block completed, so result is always assigned here.
        foreach (Laskutapahtuma laskutap in result)
        {
            ltapahtumat.Add(laskutap);
        }
        return ltapahtumat;
    }

    /*
     * Hakee asiakkaalla olevat maksuperusteet
     */
    public List<Laskutapahtuma> haeAsiakkaalla(int asiakas_id)
    {
        List<Laskutapahtuma> laskutapahtumat = new List<Laskutapahtuma>();


        ISession session = null;
        ITransaction transaction = null;

        IList result;

        try
        {
            session = ServiceFactory.Session;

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

            result = session.CreateQuery("from asiakashallinta.Laskutapahtuma as laskutapahtuma where laskutapahtuma.Asiakas_id = ? and laskutapahtuma.Poistettu = 0")
                .SetParameter(0, asiakas_id, NHibernate.NHibernateUtil.Int32 )
                .List();

            // The query above keeps only rows of the given Asiakas_id whose Poistettu is 0, with
            // the id bound as an Int32 positional parameter.
            transaction.Commit();

        }
        catch (Exception e)
        {
            if (transaction != null) transaction.Rollback();
            ServiceFactory.ResetSession();
            throw e;
        }
        finally
        {
            ServiceFactory.CloseSession();
        }

        foreach (Laskutapahtuma laskutap in result)
        {
            laskutapahtumat.Add(laskutap);
        }
        return laskutapahtumat;
    }
}
