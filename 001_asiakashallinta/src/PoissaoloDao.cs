/*
 * Reads and writes Poissaolo records in two ways: through a GeneerinenDAO for saving, updating,
 * listing all and fetching newer-than-timestamp rows, and through three hand-written NHibernate
 * queries that filter by Tyontekija_id, by one calendar day, or by an inclusive Alkaa range. Each
 * query method takes the session from ServiceFactory.Session and tries to begin a transaction up
 * to twice, reconnecting between tries. It then runs its HQL, commits, and closes the session in
 * finally. Rows whose Poistettu is nonzero are dropped in memory after the session closes, so the
 * query methods return only records with Poistettu 0.
 */
using System;
using System.Collections;
using asiakashallinta;
using NHibernate;
using log4net;
using System.Collections.Generic;

public class PoissaoloDao : AbsenceRepository{

    /// <summary>
    /// Saving, updating and the unfiltered listings go through this one generic DAO; the three
    /// query methods below bypass it and open their own session.
    /// </summary>
    private GeneerinenDAO<Poissaolo> genDao = new GeneerinenDAO<Poissaolo>();

    private static readonly ILog log = LogManager.GetLogger(typeof(PoissaoloDao));

    public int tallenna(Poissaolo poissaolo)
    {
        return genDao.tallenna(poissaolo);
    }

    public void tallenna(List<Poissaolo> talletettavat)
    {
        genDao.tallenna(talletettavat);
    }

	public void paivita(Poissaolo poissaolo) {
        genDao.paivita(poissaolo);
	}

    /// <summary>
    /// Returns the absences whose Tyontekija_id equals tekija_id, leaving out any with Poistettu
    /// other than 0; an id with no matches yields an empty list.
    /// </summary>
    public List<Poissaolo> haeTekijalla(int tekija_id)
    {
        List<Poissaolo> poissaolot = new List<Poissaolo>();
        ISession istunto = null;
        ITransaction transaktio = null;
        IList poissaolotLista = null;
        try
        {
            istunto = ServiceFactory.Session;
            // Makes at most two attempts to open a transaction. A failure is logged and
            // MainForm.Instance.yhdistetaanUudelleen() is called before the second try, and the
            // first success breaks out of the loop.
            for (int i = 0; i < 2; i++)
            {
                try
                {
                    transaktio = istunto.BeginTransaction();
                    break;
                }
                catch (Exception e)
                {
                    log.Error(e.Message);
                    MainForm.Instance.yhdistetaanUudelleen();
                }
            }
            IQuery q = istunto.CreateQuery(
             "from asiakashallinta.Poissaolo as poissaolo where poissaolo.Tyontekija_id  = ?");
            q.SetParameter(0, tekija_id, NHibernate.NHibernateUtil.Int32);
            poissaolotLista = q.List();
            transaktio.Commit();
        }
        catch (Exception e)
        {            
            // The session factory is renewed after the rollback, and the exception is thrown
            // again for the caller to handle.
            if (transaktio != null)
            {
                transaktio.Rollback();
            }            
            ServiceFactory.ResetSession();
            throw e;
        }
        finally
        {
            // Runs on both paths, so the session is closed after the list has been read, or after
            // the rollback and reset.
            ServiceFactory.CloseSession();
        }
        // The filter works on the objects already loaded by q.List(), after the session has been
        // closed.
        foreach (Poissaolo poissaolo in poissaolotLista)
        {
            if (poissaolo.Poistettu == 0)
            {
                poissaolot.Add(poissaolo);
            }
        }
        return poissaolot;
    }

    /// <summary>
    /// Returns the absences whose Alkaa falls on the calendar day of the given DateTime, whatever
    /// the time of day.
    /// </summary>
    public List<Poissaolo> haePaivanPoissaolot(DateTime paivamaara)
    {
        List<Poissaolo> poissaolot = new List<Poissaolo>();
        ISession istunto = null;
        ITransaction transaktio = null;
        IList poissaolotLista = null;
        try
        {
            istunto = ServiceFactory.Session;
            
            for (int i = 0; i < 2; i++)
            {
                try
                {
                    transaktio = istunto.BeginTransaction();
                    break;
                }
                catch (Exception e)
                {
                    log.Error(e.Message);
                    MainForm.Instance.yhdistetaanUudelleen();
                }
            }
            IQuery q = istunto.CreateQuery(
             "from asiakashallinta.Poissaolo as poissaolo where poissaolo.Alkaa >= ? and poissaolo.Alkaa < ?");
            // Binds a half-open range from midnight to the next midnight. For example, a
            // paivamaara of 14:30 on day D gives Alkaa >= D 00:00 and Alkaa < D+1 00:00, so an
            // absence starting exactly at the next midnight counts for the next day.
            q.SetParameter(0, paivamaara.Date, NHibernate.NHibernateUtil.DateTime);
            q.SetParameter(1, paivamaara.Date.AddDays(1), NHibernate.NHibernateUtil.DateTime);
            poissaolotLista = q.List();
            transaktio.Commit();
        }
        catch (Exception e)
        {            
            if (transaktio != null)
            {
                transaktio.Rollback();
            }            
            ServiceFactory.ResetSession();
            throw e;
        }
        finally
        {
            ServiceFactory.CloseSession();
        }
        foreach (Poissaolo poissaolo in poissaolotLista)
        {
            if (poissaolo.Poistettu == 0)
            {
                poissaolot.Add(poissaolo);
            }
        }
        return poissaolot;
    }

    /// <summary>
    /// Returns absences with Poistettu 0 whose Alkaa lies between paivamaara and loppu, with both
    /// ends included. Unlike haePaivanPoissaolot the times are used as given, so a loppu at 00:00
    /// leaves out absences that start later on that day.
    /// </summary>
    public List<Poissaolo> haeViikonPoissaolot(DateTime paivamaara, DateTime loppu)
    {
        List<Poissaolo> poissaolot = new List<Poissaolo>();
        ISession istunto = null;
        ITransaction transaktio = null;
        IList poissaolotLista = null;
        try
        {
            istunto = ServiceFactory.Session;
            
            for (int i = 0; i < 2; i++)
            {
                try
                {
                    transaktio = istunto.BeginTransaction();
                    break;
                }
                catch (Exception e)
                {
                    log.Error(e.Message);
                    MainForm.Instance.yhdistetaanUudelleen();
                }
            }
            IQuery q = istunto.CreateQuery(
             "from asiakashallinta.Poissaolo as poissaolo where poissaolo.Alkaa >= ? and poissaolo.Alkaa <= ?");
            q.SetParameter(0, paivamaara, NHibernate.NHibernateUtil.DateTime);
            q.SetParameter(1, loppu, NHibernate.NHibernateUtil.DateTime);
            poissaolotLista = q.List();
            
            transaktio.Commit();
        }
        catch (Exception e)
        {            
            if (transaktio != null)
            {
                transaktio.Rollback();
            }            
            ServiceFactory.ResetSession();
            throw e;
        }
        finally
        {
            ServiceFactory.CloseSession();
        }
        // The same in-memory filter as the other query methods: only Poistettu == 0 is kept.
        foreach (Poissaolo poissaolo in poissaolotLista)
        {
            if (poissaolo.Poistettu == 0)
            {
                poissaolot.Add(poissaolo);
            }
        }
        return poissaolot;
    }

	/// <summary>
	/// Passes straight through to the generic DAO, so the Poistettu filter of the query methods is
	/// not applied here.
	/// </summary>
	public List<Poissaolo> annaKaikki() {
	    return genDao.annaKaikki();		
	}

    /// <summary>
    /// Also forwarded to the generic DAO without the Poistettu filter.
    /// </summary>
    public List<Poissaolo> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }
}
