/*
 * Persists and loads Tyoryhma objects as a thin pass-through. Each public method calls the
 * matching method of its own GeneerinenDAO<Tyoryhma> and returns that result unchanged.
 */
using System;
using System.Collections.Generic;
using NHibernate;

using NHibernate.Criterion;
using log4net;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

public class TyoryhmaDAO : ITyoryhmaDAO
{
    GeneerinenDAO<Tyoryhma> genDao = new GeneerinenDAO<Tyoryhma>();
    public TyoryhmaDAO() { }

    public int tallenna(Tyoryhma tyoryhma)
    {
        return genDao.tallenna(tyoryhma);
    }

    /// <summary>
    /// Saves the whole list through the helper's list overload, not through one tallenna call per
    /// item.
    /// </summary>
    public void tallenna(List<Tyoryhma> lausunnot)
    {
        genDao.tallenna(lausunnot);
    }

    public void paivita(Tyoryhma tyoryhma)
    {
        genDao.paivita(tyoryhma);
    }


    public List<Tyoryhma> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Tyoryhma> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    private static readonly ILog log = LogManager.GetLogger(typeof(TyoryhmaDAO));
}
