/*
 * Local-database IVarastoDAO for Varasto records; every method, including lookup by id through
 * annaVarasto, forwards its arguments unchanged to the GeneerinenLokaaliDAO<Varasto> held per
 * instance, so results and failures are those of that generic class.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class VarastoLokaaliDAO : IVarastoDAO
{
    GeneerinenLokaaliDAO<Varasto> genDao = new GeneerinenLokaaliDAO<Varasto>();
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
    public Varasto annaVarasto(int id)
    {
        return genDao.annaIdlla(id);
    }
    public List<Varasto> annaKaikki()
    {
        return genDao.annaKaikki();
    }
    public List<Varasto> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
}
