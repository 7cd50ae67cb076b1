/*
 * Persists and loads Tuote objects by handing each call straight to a GeneerinenDAO<Tuote> owned
 * by the instance. No checks or conversions are added on the way in or out.
 */
using System;
using System.Collections.Generic;
using NHibernate;

using NHibernate.Criterion;
using log4net;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

public class TuoteDAO : ITuoteDAO
{
    GeneerinenDAO<Tuote> genDao = new GeneerinenDAO<Tuote>();
    public TuoteDAO(){}

    public int tallenna(Tuote tuote)
    {
        return genDao.tallenna(tuote);
    }

    public void tallenna(List<Tuote> tuotteet)
    {
        genDao.tallenna(tuotteet);
    }

    public void paivita(Tuote tuote)
    {
        genDao.paivita(tuote);
    }

    /// <summary>
    /// Looks up one product by its database id through the helper's annaIdlla.
    /// </summary>
    public Tuote annaTuote(int id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Tuote> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Tuote> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    private static readonly ILog log = LogManager.GetLogger(typeof(TuoteDAO));
}
