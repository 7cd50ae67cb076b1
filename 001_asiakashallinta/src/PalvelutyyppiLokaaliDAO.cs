/*
 * Keeps service types in the local store by handing every call, including the single-id lookup and
 * the changed-since query, to one GeneerinenLokaaliDAO<Palvelutyyppi> instance created with the
 * object; no query of its own is built here.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class PalvelutyyppiLokaaliDAO : IPalvelutyyppiDAO
{
    GeneerinenLokaaliDAO<Palvelutyyppi> genDao = new GeneerinenLokaaliDAO<Palvelutyyppi>();
    
    public int tallenna(Palvelutyyppi palvelutyyppi)
    {
        return genDao.tallenna(palvelutyyppi);
    }

    public void tallenna(List<Palvelutyyppi> ptyypit)
    {
        genDao.tallenna(ptyypit);
    }

    public void paivita(Palvelutyyppi palvelutyyppi)
    {
        genDao.paivita(palvelutyyppi);
    }

    public List<Palvelutyyppi> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public Palvelutyyppi annaIdlla(int id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Palvelutyyppi> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
}
