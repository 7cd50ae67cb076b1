/*
 * Local-database IVarastotapahtumaDAO for Varastotapahtuma records; every method, single and list
 * saving, update, lookup by id through annaVarastotapa, listing and timestamp fetching, forwards
 * unchanged to the GeneerinenLokaaliDAO<Varastotapahtuma> held per instance, so its results and
 * failures are that generic class's.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class VarastotapahtumaLokaaliDAO : IVarastotapahtumaDAO
{
    GeneerinenLokaaliDAO<Varastotapahtuma> genDao = new GeneerinenLokaaliDAO<Varastotapahtuma>();
    public Int32 tallenna(Varastotapahtuma varastotapa)
    {
        return genDao.tallenna(varastotapa);
    }
    public void tallenna(List<Varastotapahtuma> vtapahtumat)
    {
        genDao.tallenna(vtapahtumat);
    }
    public void paivita(Varastotapahtuma varastotapa)
    {
        genDao.paivita(varastotapa);
    }
    public Varastotapahtuma annaVarastotapa(int id)
    {
        return genDao.annaIdlla(id);
    }
    public List<Varastotapahtuma> annaKaikki()
    {
        return genDao.annaKaikki();
    }
    public List<Varastotapahtuma> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
}
