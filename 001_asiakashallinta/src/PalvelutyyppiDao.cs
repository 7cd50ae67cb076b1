/*
 * Exposes save, bulk save, update, list-all and newer-than-timestamp access for Palvelutyyppi
 * objects by forwarding each call unchanged to the one GeneerinenDAO<Palvelutyyppi> that every
 * instance holds, so all results and errors come from that generic DAO.
 */
using System;
using asiakashallinta;
using System.Collections.Generic;
using NHibernate;
using log4net;

public class PalvelutyyppiDao :IPalvelutyyppiDAO{

    private GeneerinenDAO<Palvelutyyppi> genDao = new GeneerinenDAO<Palvelutyyppi>();

    private static readonly ILog log = LogManager.GetLogger(typeof(PalvelutyyppiDao));	

	public int tallenna(Palvelutyyppi palvelutyyppi) {
        return genDao.tallenna(palvelutyyppi);
	}

    public void tallenna(List<Palvelutyyppi> ptyypit)
    {
        genDao.tallenna(ptyypit);
    }

	public void paivita(Palvelutyyppi palvelutyyppi) {
        genDao.paivita(palvelutyyppi);
	}

	public List<Palvelutyyppi> annaKaikki() {
	    return genDao.annaKaikki();		
	}

    public List<Palvelutyyppi> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);            
    }
}
