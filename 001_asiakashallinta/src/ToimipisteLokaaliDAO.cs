/*
 * Local-database IToimipisteDAO for Toimipiste records: every method forwards its arguments
 * unchanged to the GeneerinenLokaaliDAO<Toimipiste> created with each instance, so saving,
 * updating, listing and timestamp-based fetching behave, and fail, exactly as that generic class
 * does.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class ToimipisteLokaaliDAO : IToimipisteDAO
{
    GeneerinenLokaaliDAO<Toimipiste> genDao = new GeneerinenLokaaliDAO<Toimipiste>();
    public Int32 tallenna(Toimipiste toimipiste)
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
    public List<Toimipiste> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
}
