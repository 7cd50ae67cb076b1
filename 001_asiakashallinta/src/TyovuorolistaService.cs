/*
 * Implements ITyovuorolistaDAO by forwarding every call unchanged to one
 * GeneerinenDAO<Tyovuorolista> held by each service object. Saving, updating and listing therefore
 * behave exactly as that generic DAO does, and this class adds no checks of its own.
 */
using System;
using System.Collections.Generic;
using System.Data.SQLite;
using asiakashallinta;


/// <summary>
/// Luokka työvuorolistojen lisäämistä, muokkaamista ja poistamista
/// </summary>
public class TyovuorolistaService : ITyovuorolistaDAO
{
    GeneerinenDAO<Tyovuorolista> genDao = new GeneerinenDAO<Tyovuorolista>();
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(TyovuorolistaService));

    public int tallenna(Tyovuorolista tyovuorolista)
    {
        return genDao.tallenna(tyovuorolista);
    }

    public void tallenna(System.Collections.Generic.List<Tyovuorolista> lausunnot)
    {
        genDao.tallenna(lausunnot);
    }

    public void paivita(Tyovuorolista tyovuorolista)
    {
        genDao.paivita(tyovuorolista);
    }

    public System.Collections.Generic.List<Tyovuorolista> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    /// <summary>
    /// Passes the timestamp straight through, so GeneerinenDAO alone decides which rows count as
    /// newer.
    /// </summary>
    public System.Collections.Generic.List<Tyovuorolista> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }
}
