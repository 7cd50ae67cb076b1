/*
 * Reads and writes Lasku records. Plain saves, updates and listings go straight to a
 * GeneerinenDAO<Lasku>, while the two search methods build HQL themselves and run it on the
 * ServiceFactory session. Each search opens a transaction with up to two attempts, builds and
 * binds the query, lists and commits. On any exception it rolls back, resets the session and
 * rethrows, and the session is closed in every case. luoHakuString and asetaHakuParametrit must
 * get the same text, because the first writes parameter names numbered by word position and the
 * second fills exactly those names.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using NHibernate;
using NHibernate.Criterion;
using NHibernate.Type;
using log4net;
using asiakashallinta;

public class InvoiceService : InvoiceRepository
{
    GeneerinenDAO<Lasku> genDao = new GeneerinenDAO<Lasku>();
    // Konfiguroi log4net tapahtumakirjausta varten.
    private static ILog log = LogManager.GetLogger(typeof(InvoiceService));

    public int tallenna(Lasku lasku)
    {
        return genDao.tallenna(lasku);
    }
    /// <summary>
    /// Returns invoices whose Paivamaara lies between alku and loppu, both ends included. A
    /// non-empty haku also requires every space-separated word to match as luoHakuString describes.
    /// </summary>
    public List<Lasku> annaValilta(String haku, DateTime alku, DateTime loppu)
    {
        List<Lasku> lista = new List<Lasku>();
        ISession session = null;
        ITransaction transaction = null;
        IList results;
        String query;

        try
        {
            session = ServiceFactory.Session;
            // Yhdistä tietokantaan uudelleen 2 kertaa
            for (int i = 0; i < 2; i++)
            {
                // At most two attempts are made and the first successful BeginTransaction breaks
                // out. After each failure the message is logged and MainForm is asked to reconnect
                // before the next try.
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

            // This date-only query is used when haku is empty. With search words, the date
            // conditions are appended after the word groups and joined to them with and.
            String hakuQuery = "from asiakashallinta.Lasku as lasku where lasku.Paivamaara >= :alku and lasku.Paivamaara <= :loppu";

            if (haku.Length > 0)
            {
                query = luoHakuString(haku);
                hakuQuery = query + " and lasku.Paivamaara >= :alku and lasku.Paivamaara <= :loppu";
            }

            // Parameters can only be bound once the query object exists, so the word parameters
            // are set here from the same haku the text was built from.
            IQuery q = session.CreateQuery(hakuQuery);

            if (haku.Length > 0)
            {
                asetaHakuParametrit(q, haku);
            }
            q.SetParameter("alku", alku, NHibernateUtil.DateTime);
            q.SetParameter("loppu", loppu, NHibernateUtil.DateTime);
            results = q.List();

            transaction.Commit();
        }
        catch (Exception ex)
        {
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

        // Copying happens after the session is closed; results already holds the rows that List()
        // fetched before Commit.
        foreach (Lasku lasku in results)
        {
            lista.Add(lasku);
        }

        return lista;
    }
    /// <summary>
    /// Uses the same transaction and cleanup sequence as annaValilta but has no date bounds. An
    /// empty haku lists every Lasku; otherwise every word must match.
    /// </summary>
    public List<Lasku> haeHakusanalla(String haku)
    {
        List<Lasku> lista = new List<Lasku>();
        ISession session = null;
        ITransaction transaction = null;
        IList results;

        String query;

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

            query = "from asiakashallinta.Lasku as lasku";
            
            if (haku.Length > 0)
            {
                query = luoHakuString(haku);
            }

            IQuery q = session.CreateQuery(query);
            if (haku.Length > 0)
            {
                asetaHakuParametrit(q, haku);
            }
            results = q.List();

            transaction.Commit();
        }
        catch (Exception ex)
        {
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

        foreach (Lasku lasku in results)
        {
            lista.Add(lasku);
        }

        return lista;
    }
    public void tallenna(List<Lasku> laskut)
    {
        genDao.tallenna(laskut);
    }
    public void paivita(Lasku lasku)
    {
        genDao.paivita(lasku);
    }
    public List<Lasku> annaKaikki()
    {
        return genDao.annaKaikki();
    }
    public List<Lasku> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }
    
    /// <summary>
    /// Builds one parenthesised OR group per word and joins the groups with and. A group matches a
    /// Lasku whose Viitenumero starts with the word, or whose Asiakas_id or Maksaja_id points to an
    /// Asiakas with the word inside Etunimi, Sukunimi or Teksti6 or equal to Teksti7. For "abc 12"
    /// the text has two groups, using sanaAlku0/sanaOsa0/sanaTasan0 and
    /// sanaAlku1/sanaOsa1/sanaTasan1.
    /// </summary>
    private string luoHakuString(string hakuteksti)
    {
        string query = "from asiakashallinta.Lasku as lasku where ";
        // Splitting on a single space means that two spaces in a row yield an empty word, which
        // still gets its own group.
        string[] sanat = hakuteksti.Split(' ');
        for (int i = 0; i < sanat.Length; i++)
        {
            query = query + " ( " +
                "lasku.Viitenumero like :sanaAlku" + i + " " +
                "or lasku.Asiakas_id in " +
                    "( select asiakas.Asiakas_id from asiakashallinta.Asiakas as asiakas where " +
                    "asiakas.Etunimi like :sanaOsa" + i + " " +
                    "or asiakas.Sukunimi like :sanaOsa" + i + " " +
                    "or asiakas.Teksti6 like :sanaOsa" + i + " " +
                    "or asiakas.Teksti7 = :sanaTasan" + i + " " +
                    ") " +
                "or lasku.Maksaja_id in " +
                    "( select asiakas.Asiakas_id from asiakashallinta.Asiakas as asiakas where " +
                    "asiakas.Etunimi like :sanaOsa" + i + " " +
                    "or asiakas.Sukunimi like :sanaOsa" + i + " " +
                    "or asiakas.Teksti6 like :sanaOsa" + i + " " +
                    "or asiakas.Teksti7 = :sanaTasan" + i + " " +
                    ") " +
                ") ";

            if (i < sanat.Length - 1)
            {
                query = query + " and ";
            }
        }

        return query;
    }

    /// <summary>
    /// Fills the names that luoHakuString wrote for the same text. For the word abc, sanaAlku gets
    /// abc% (prefix match), sanaOsa gets %abc% (match anywhere) and sanaTasan gets abc unchanged
    /// (exact match).
    /// </summary>
    private void asetaHakuParametrit(IQuery q, string hakuteksti)
    {
        string[] sanat = hakuteksti.Split(' ');
        for (int i = 0; i < sanat.Length; i++)
        {
            var sana = sanat[i];
            q.SetParameter("sanaAlku" + i, sana + "%", NHibernateUtil.String);
            q.SetParameter("sanaOsa" + i, "%" + sana + "%", NHibernateUtil.String);
            q.SetParameter("sanaTasan" + i, sana, NHibernateUtil.String);
        }
    }
}
