/*
 * Reads and writes visit records (Kaynti) through NHibernate. Save, update, id lookup, fetch-all
 * and fetch-newer calls go straight to a generic DAO. The name search and the per-customer lookup
 * run their own query on ServiceFactory.Session. Those query methods share one pattern: up to two
 * attempts to begin a transaction, with a reconnect call between them, then the query and a
 * commit. On failure they roll back, call ResetSession and rethrow, and CloseSession runs in
 * finally. Visits whose Poistettu is not 0 are dropped in memory after the session is closed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using asiakashallinta;

public class KayntiDAO : IKayntiDAO
{
    /// <summary>
    /// Each plain save, update and lookup method of this class delegates to this instance.
    /// </summary>
    private GeneerinenDAO<Kaynti> genDao = new GeneerinenDAO<Kaynti>();
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(KayntiDAO));
    public int tallenna(Kaynti kaynti)
    {
        return genDao.tallenna(kaynti);
    }

    public void tallenna(List<Kaynti> kaynnit)
    {
        genDao.tallenna(kaynnit);
    }

    public void paivita(Kaynti kaynti)
    {
        genDao.paivita(kaynti);
    }

    public Kaynti annaKaynti(int id)
    {
        return genDao.annaIdlla(id);
    }

    /// <summary>
    /// Returns undeleted visits whose customer, or whose worker, matches every word in sanat by
    /// first or last name; muodostaHakustring shows how the words combine.
    /// </summary>
    public List<Kaynti> haeSanalla(string[] sanat)
    {
        string query = muodostaHakustring(sanat);
        List<Kaynti> kaynnit = new List<Kaynti>();
        NHibernate.ISession session = null;
        NHibernate.ITransaction tx = null;
        System.Collections.IList list;

        try
        {
            session = ServiceFactory.Session;
            // At most two attempts are made: a failed BeginTransaction is logged and
            // MainForm.Instance.yhdistetaanUudelleen is called before the next try, and a success
            // breaks out at once.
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
            NHibernate.IQuery q = session.CreateQuery(query);
            // Must come after CreateQuery, since the :sana0, :sana1 … names bound here are the
            // ones muodostaHakustring wrote into the query text.
            asetaHakusanat(q, sanat);
            list = q.List();

            tx.Commit();
        }
        catch (Exception e)
        {
            // The connection is dropped after the rollback is tried; the exception is then
            // rethrown to the caller.
            if (tx != null)
                tx.Rollback();
            ServiceFactory.ResetSession();
            throw e;
        }
        finally
        {
            ServiceFactory.CloseSession();
        }

        // The list is read after finally has closed the session; deleted visits are filtered here
        // rather than in the query, so only Poistettu 0 is kept.
        foreach (Kaynti k in list)
        {
            if (k.Poistettu == 0)
                kaynnit.Add(k);
        }

        return kaynnit;
    }

    /// <summary>
    /// Same search as the one-argument overload, narrowed to the given workers when that list is
    /// non-empty, and to visit dates from alku_pvm to loppu_pvm.
    /// </summary>
    public List<Kaynti> haeSanalla(string[] sanat, DateTime alku_pvm, DateTime loppu_pvm, List<int> tyontekija_idt)
    {
        string query = muodostaHakustring(sanat);
        if (tyontekija_idt != null && tyontekija_idt.Count > 0)
        {
            // The base query wraps its customer-or-worker test in outer parentheses, so this and
            // applies to both branches. Example: ids [3, 7] append and ( kaynti.Tyontekija_id = 3
            // or kaynti.Tyontekija_id = 7 ). A null or empty list adds no worker filter.
            query += " and ( ";
            for (int a = 0; a < tyontekija_idt.Count; a++)
            {
                query += "kaynti.Tyontekija_id = " + tyontekija_idt[a];
                if (a < tyontekija_idt.Count - 1)
                    query += " or ";
            }
            query += " ) ";
        }
        // HQL between includes both ends, so a visit dated exactly loppu_pvm is returned.
        query += " and ( kaynti.Paivamaara between :alku_pvm and :loppu_pvm )";
        List<Kaynti> kaynnit = new List<Kaynti>();
        NHibernate.ISession session = null;
        NHibernate.ITransaction tx = null;
        System.Collections.IList list;
        
        try
        {
            session = ServiceFactory.Session;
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
            NHibernate.IQuery q = session.CreateQuery(query);
            asetaHakusanat(q, sanat);
            q.SetParameter("alku_pvm", alku_pvm, NHibernate.NHibernateUtil.DateTime);
            q.SetParameter("loppu_pvm", loppu_pvm, NHibernate.NHibernateUtil.DateTime);
            list = q.List();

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

        foreach (Kaynti k in list)
        {
            if (k.Poistettu == 0)
                kaynnit.Add(k);
        }

        return kaynnit;
    }

    /// <summary>
    /// Returns a customer's visits with Poistettu 0; asiakas_id is bound to the positional ? at
    /// index 0.
    /// </summary>
    public List<Kaynti> haeAsiakkaalla(int asiakas_id)
    {
        List<Kaynti> kaynnit = new List<Kaynti>();
        NHibernate.ISession session = null;
        NHibernate.ITransaction tx = null;
        System.Collections.IList list;
        
        try
        {
            session = ServiceFactory.Session;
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
            NHibernate.IQuery kysely = session.CreateQuery("from " + typeof(Kaynti).ToString() + " as kaynti where kaynti.Asiakas_id = ?").SetParameter(0, asiakas_id, NHibernate.NHibernateUtil.Int32);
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

        foreach (Kaynti k in list)
        {
            if (k.Poistettu == 0)
                kaynnit.Add(k);
        }

        return kaynnit;
    }

    public List<Kaynti> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    /// <summary>
    /// Builds only the HQL text; asetaHakusanat binds the values later. Word index a yields
    /// (Etunimi like :sana&lt;a&gt; or Sukunimi like :sana&lt;a&gt;), and these groups are joined
    /// with and, once for customers and once for workers. The two subqueries are joined with or.
    /// Example: with two words, a visit matches if its customer's names contain both words, each in
    /// either name, or if its worker's names do.
    /// </summary>
    private string muodostaHakustring(string[] sanat)
    {
        string asiakasStr = "from " + typeof(Kaynti).ToString() + " as kaynti where ( kaynti.Asiakas_id in (select asiakas.Asiakas_id from "+typeof(Asiakas).ToString()+" as asiakas where ( ";
        for (int a = 0; a < sanat.Length; a++)
        {
            asiakasStr += "( ";
            asiakasStr += "asiakas.Etunimi like :sana" + a + " " +
                "or asiakas.Sukunimi like :sana" + a + " ";
            asiakasStr += ") ";
            if (a != sanat.Length - 1)
                asiakasStr += " and ";
        }
        asiakasStr += " ) )";

        asiakasStr += " or kaynti.Tyontekija_id in (select hieroja.Tyontekija_id from " +typeof(Tyontekija).ToString()+" as hieroja where ( ";
        for (int a = 0; a < sanat.Length; a++)
        {
            asiakasStr += "( ";
            asiakasStr += "hieroja.Etunimi like :sana" + a + " " +
                "or hieroja.Sukunimi like :sana" + a + " ";
            asiakasStr += ") ";
            if (a != sanat.Length - 1)
                asiakasStr += " and ";
        }
        asiakasStr += " ) ) )";
        
        return asiakasStr;
    }

    private void asetaHakusanat(NHibernate.IQuery q, string[] sanat)
    {
        // Wraps each word in % so that like finds it anywhere in the name; for example, the word
        // ab at index 0 is bound as %ab% to :sana0.
        for (int a = 0; a < sanat.Length; a++)
        {
            q.SetParameter("sana" + a, "%" + sanat[a] + "%", NHibernate.NHibernateUtil.String);
        }
    }

    public List<Kaynti> annaKaikki()
    {
        return genDao.annaKaikki();
    }
}
