/*
 * Exposes storage operations for Palvelu objects by passing each call unchanged to its own
 * GeneerinenLokaaliDAO<Palvelu> instance and returning that DAO's result.
 */
using System;
using System.Collections.Generic;

using asiakashallinta;

public class PalveluService : PalveluServiceBase
{
    /// <summary>
    /// Created along with the service, so each PalveluService instance works through a separate DAO
    /// object.
    /// </summary>
    private GeneerinenLokaaliDAO<Palvelu> genDao = new GeneerinenLokaaliDAO<Palvelu>();

    public int tallenna(Palvelu palvelu)
    {
        return genDao.tallenna(palvelu);
    }

    public void tallenna(List<Palvelu> palvelut)
    {
        genDao.tallenna(palvelut);
    }

    public void paivita(Palvelu palvelu)
    {
        genDao.paivita(palvelu);
    }

    public List<Palvelu> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public Palvelu annaPalvelu(int id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Palvelu> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
}
