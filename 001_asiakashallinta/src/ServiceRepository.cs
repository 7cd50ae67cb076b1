/*
 * Stores and reads Palvelu records. Every method hands its call to one GeneerinenDAO for Palvelu
 * and adds no logic of its own.
 */
using System;
using System.Collections.Generic;
using NHibernate;
using NHibernate.Criterion;
using asiakashallinta;

public class ServiceRepository : PalveluServiceBase {
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(ServiceRepository));

    private GeneerinenDAO<Palvelu> genDao = new GeneerinenDAO<Palvelu>();

    public int tallenna(Palvelu palvelu) {
        return genDao.tallenna(palvelu);
    }

    public void tallenna(List<Palvelu> palvelut) {
        genDao.tallenna(palvelut);
    }

    public void paivita(Palvelu palvelu) {
        genDao.paivita(palvelu);
    }

    public List<Palvelu> annaKaikki() {
        return genDao.annaKaikki();
    }

    /// <summary>
    /// The DAO decides which records count as newer than the timestamp.
    /// </summary>
    public List<Palvelu> haeUudemmat(DateTime timestamp) {
        return genDao.haeUudemmat(timestamp);
    }

}
