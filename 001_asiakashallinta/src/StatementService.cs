/*
 * Persists Lausunto records by passing saves, updates and plain listings to a
 * GeneerinenDAO<Lausunto>, and runs one query of its own on the ServiceFactory session. That query
 * opens a transaction with up to two attempts and lists before committing. On failure it rolls
 * back, resets the session and rethrows, and CloseSession runs in every case.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using NHibernate;
using log4net;
using asiakashallinta;

public class StatementService : ILausuntoDAO
{
    GeneerinenDAO<Lausunto> genDao = new GeneerinenDAO<Lausunto>();
    // Konfiguroi log4net tapahtumakirjausta varten.
    private static ILog log = LogManager.GetLogger(typeof(StatementService));

    public int tallenna(Lausunto lausunto)
    {
        return genDao.tallenna(lausunto);
    }

    public void tallenna(List<Lausunto> lausunnot)
    {
        genDao.tallenna(lausunnot);
    }

    public void paivita(Lausunto lausunto)
    {
        genDao.paivita(lausunto);
    }

    public List<Lausunto> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Lausunto> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    /// <summary>
    /// Returns the Lausunto rows of one asiakas_id whose Poistettu is 0. An id with no such rows
    /// gives an empty list.
    /// </summary>
    public List<Lausunto> haeAsiakkaanLausunnot(int asiakas_id)
    {
        List<Lausunto> lista = new List<Lausunto>();
        ISession session = null;
        ITransaction transaction = null;
        IList results;

        try
        {
            session = ServiceFactory.Session;
            // Yhdistä tietokantaan uudelleen 2 kertaa
            for (int i = 0; i < 2; i++)
            {
                try
                {
                    transaction = session.BeginTransaction();
                    break;
                }
                catch (Exception connEx)
                {
                    log.Error(connEx.Message);
                    MainForm.Instance.yhdistetaanUudelleen();
                }
            }

            // The ? placeholder is positional, so SetParameter(0, ...) binds asiakas_id to it as
            // an Int32.
            results = session.CreateQuery("from asiakashallinta.Lausunto as lausunto where lausunto.Poistettu = 0 AND lausunto.Asiakas_id = ?")
                .SetParameter(0, asiakas_id, NHibernateUtil.Int32)
                .List();

            transaction.Commit();
        }
        catch (Exception ex)
        {
            // The session is closed after Rollback and the error is rethrown.
            if (transaction != null)
            {
                transaction.Rollback();
            }
            ServiceFactory.ResetSession();
            throw ex;
        }
        finally
        {
            ServiceFactory.CloseSession();
        }

        // The rows are copied into a typed list after the session closes; List() had already
        // fetched them inside the transaction.
        foreach (Lausunto lausunto in results)
        {
            lista.Add(lausunto);
        }

        return lista;
    }
}
