/*
 * Gives the program an IVarastoDAO for Varasto records by forwarding each call unchanged to one
 * GeneerinenDAO<Varasto> held in a field. Saving one or many, updating, fetching by id, listing
 * all and fetching rows newer than a timestamp all behave as that generic class does.
 */
using System;
using System.Collections.Generic;
using log4net;
using asiakashallinta;

public class VarastoRepository : IVarastoDAO
{
    private GeneerinenDAO<Varasto> genDao = new GeneerinenDAO<Varasto>();

    public Int32 tallenna(Varasto varasto)
    {
        return genDao.tallenna(varasto);
    }

    public void tallenna(List<Varasto> varastot)
    {
        genDao.tallenna(varastot);
    }

    public void paivita(Varasto varasto)
    {
        genDao.paivita(varasto);
    }

    public Varasto annaVarasto(Int32 id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Varasto> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Varasto> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    private static readonly ILog log = LogManager.GetLogger(typeof(VarastoRepository));
}
