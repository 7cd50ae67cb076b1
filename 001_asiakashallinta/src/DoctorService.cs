/*
 * Passes save, bulk save, update, lookup by id, read-all and read-changed-since calls for Laakari
 * objects unchanged to a single GeneerinenDAO<Laakari> held in genDao.
 */
using System;
using System.Collections.Generic;
using NHibernate;
using log4net;
using System.Data.SQLite;
using asiakashallinta;

public class DoctorService : IDoctorService
{
    static readonly ILog log = LogManager.GetLogger(typeof(DoctorService));

    GeneerinenDAO<Laakari> genDao = new GeneerinenDAO<Laakari>();

    public int tallenna(Laakari laakari)
    {
        return genDao.tallenna(laakari);
    }

    public void tallenna(List<Laakari> laakarit)
    {
        genDao.tallenna(laakarit);
    }

    public void paivita(Laakari laakari)
    {
        genDao.paivita(laakari);
    }

    /// <summary>
    /// Returns whatever genDao.annaIdlla gives for the id, including its result when no row
    /// matches.
    /// </summary>
    public Laakari annaLaakari(int id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Laakari> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Laakari> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }
}
