/*
 * Saves and updates Aukiolo rows. After a single save or update, no row of the same Toimipiste_id
 * except the written one is left with a Poistettu other than 1. Reads and bulk saves go straight
 * to one GeneerinenDAO and do no marking.
 */
using System;
using System.Collections.Generic;
using NHibernate;
using log4net;
using System.Data.SQLite;
using asiakashallinta;

public class OpeningHoursService : IOpeningHoursService
{
    static readonly ILog log = LogManager.GetLogger(typeof(OpeningHoursService));

    private GeneerinenDAO<Aukiolo> genDao = new GeneerinenDAO<Aukiolo>();

    /// <summary>
    /// After the save, every other row of the same office whose Poistettu is not 1 gets Poistettu
    /// set to 1 and is written back.
    /// </summary>
    public int tallenna(Aukiolo aukiolo)
    {
        int retVal = genDao.tallenna(aukiolo);

        // Each call reads every Aukiolo of every office and filters them in memory.
        List<Aukiolo> aolot = annaKaikki();

        foreach (Aukiolo uusaukiolo in aolot)
        {
            // retVal is the value genDao.tallenna returned; comparing it with Aukiolo_id spares
            // the row that was just saved.
            if ((uusaukiolo.Poistettu != 1) && (uusaukiolo.Toimipiste_id == aukiolo.Toimipiste_id)
                                         && (uusaukiolo.Aukiolo_id != retVal))
            {
                uusaukiolo.Poistettu = 1;
                suoritaPaivitys( uusaukiolo );
            }
        }
        return retVal;
        
    }

    public void tallenna(List<Aukiolo> aolot)
    {
        genDao.tallenna(aolot);
    }

    public void paivita(Aukiolo aukiolo)
    {
        // The given row is written first and its siblings are marked afterwards; its own
        // Aukiolo_id keeps it out of the loop.
        suoritaPaivitys(aukiolo);

        List<Aukiolo> aolot = annaKaikki();

        foreach (Aukiolo uusaukiolo in aolot)
        {
            if ((uusaukiolo.Poistettu != 1) && (uusaukiolo.Toimipiste_id == aukiolo.Toimipiste_id)
                                         && (uusaukiolo.Aukiolo_id != aukiolo.Aukiolo_id))
            {
                uusaukiolo.Poistettu = 1;
                suoritaPaivitys( uusaukiolo );
            }
        }
    }

    public List<Aukiolo> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Aukiolo> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    private void suoritaPaivitys(Aukiolo aukiolo)
    {
        genDao.paivita(aukiolo);
    }
}
