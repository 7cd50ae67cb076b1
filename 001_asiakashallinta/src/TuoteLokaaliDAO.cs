/*
 * Local-database ITuoteDAO for Tuote records; each method passes its arguments straight to the
 * GeneerinenLokaaliDAO<Tuote> created with the instance, including lookup by id through annaIdlla,
 * so results, empty cases and exceptions all come from that generic class.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class TuoteLokaaliDAO : ITuoteDAO
{
    GeneerinenLokaaliDAO<Tuote> genDao = new GeneerinenLokaaliDAO<Tuote>();
    public Int32 tallenna(Tuote tuote)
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
    public Tuote annaTuote(int id)
    {
        return genDao.annaIdlla(id);
    }
    public List<Tuote> annaKaikki()
    {
        return genDao.annaKaikki();
    }
    public List<Tuote> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
}
