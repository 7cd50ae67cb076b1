/*
 * Persists and loads Toimipiste objects by passing every call unchanged to one
 * GeneerinenDAO<Toimipiste>. Saving, updating, listing and fetching by timestamp therefore behave
 * exactly as that generic helper does.
 */
using System;
using System.Collections.Generic;
using NHibernate;
using NHibernate.Criterion;
using log4net;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

public class ToimipisteDAO : IToimipisteDAO
{
    /// <summary>
    /// Each ToimipisteDAO owns its own helper, created when the DAO is constructed.
    /// </summary>
    GeneerinenDAO<Toimipiste> genDao = new GeneerinenDAO<Toimipiste>();
    public ToimipisteDAO(){}

    public int tallenna(Toimipiste toimipiste)
    {
        return genDao.tallenna(toimipiste);
    }

    public void tallenna(List<Toimipiste> toimipistet)
    {
        genDao.tallenna(toimipistet);
    }


    public void paivita(Toimipiste toimipiste)
    {
       genDao.paivita(toimipiste);
    }

    public List<Toimipiste> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Toimipiste> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    private static readonly ILog log = LogManager.GetLogger(typeof(ToimipisteDAO));
}
