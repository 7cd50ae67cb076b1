/*
 * Implements IVarastotapahtumaDAO for Varastotapahtuma records by passing each call straight to a
 * single GeneerinenDAO<Varastotapahtuma> held in a field. The repository adds no checks of its
 * own, so every result, including the outcome for an unknown id or an empty list, comes from that
 * generic class.
 */
using System;
using System.Collections.Generic;
using log4net;
using asiakashallinta;

public class VarastotapahtumaRepository : IVarastotapahtumaDAO
{
    private GeneerinenDAO<Varastotapahtuma> genDao = new GeneerinenDAO<Varastotapahtuma>();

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

    public Varastotapahtuma annaVarastotapa(Int32 id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Varastotapahtuma> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Varastotapahtuma> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    private static readonly ILog log = LogManager.GetLogger(typeof(VarastotapahtumaRepository));
}
