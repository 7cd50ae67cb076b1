/*
 * Passes save, bulk save, update, read-all and read-changed-since calls for Asiakasryhma objects
 * unchanged to one GeneerinenDAO<Asiakasryhma> held in genDao.
 */
using System;
using System.Collections.Generic;
using NHibernate;
using log4net;
using System.Data.SQLite;
using asiakashallinta;

public class CustomerGroupService : ICustomerGroupService
{
    static readonly ILog log = LogManager.GetLogger(typeof(CustomerGroupService));
    
    GeneerinenDAO<Asiakasryhma> genDao = new GeneerinenDAO<Asiakasryhma>();
    /// <summary>
    /// Returns the int that genDao.tallenna gives back, unchanged.
    /// </summary>
    public int tallenna(Asiakasryhma aryhma)
    {
        return genDao.tallenna(aryhma);
    }

    public void tallenna(List<Asiakasryhma> aryhmat)
    {
        genDao.tallenna(aryhmat);
    }

    public void paivita(Asiakasryhma aryhma)
    {
        genDao.paivita(aryhma);
    }

    public List<Asiakasryhma> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Asiakasryhma> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }
}
