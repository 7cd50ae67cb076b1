/*
 * Implements ITyovuorovaihtoehtoDAO by forwarding every call unchanged to one
 * GeneerinenDAO<Tyovuorovaihtoehto> held by each service object. Its behaviour on empty lists,
 * duplicate ids or failures is whatever that generic DAO does.
 */
using System;
using System.Collections.Generic;
using System.Data.SQLite;
using asiakashallinta;

/// <summary>
///  Luokka työvuorovaihtoehtojen lisäämistä, muokkaamista ja poistamista
/// </summary>
public class TyovuorovaihtoehtoService : ITyovuorovaihtoehtoDAO
{
    GeneerinenDAO<Tyovuorovaihtoehto> genDao = new GeneerinenDAO<Tyovuorovaihtoehto>();
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(TyovuorovaihtoehtoService));

    public int tallenna(Tyovuorovaihtoehto tyovuorovaihtoehto)
    {
        return genDao.tallenna(tyovuorovaihtoehto);
    }

    /// <summary>
    /// The list overload hands the whole list to GeneerinenDAO in one call instead of looping over
    /// tallenna.
    /// </summary>
    public void tallenna(System.Collections.Generic.List<Tyovuorovaihtoehto> lausunnot)
    {
        genDao.tallenna(lausunnot);
    }

    public void paivita(Tyovuorovaihtoehto tyovuorovaihtoehto)
    {
        genDao.paivita(tyovuorovaihtoehto);
    }

    public System.Collections.Generic.List<Tyovuorovaihtoehto> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public System.Collections.Generic.List<Tyovuorovaihtoehto> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }
}
