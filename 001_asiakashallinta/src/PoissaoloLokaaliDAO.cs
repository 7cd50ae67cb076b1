/*
 * Saves and reads absences locally. Save, update, fetch-all and changed-since calls go to a shared
 * generic DAO. Lookups by employee, by day and by date range query the poissaolot table directly,
 * each with poistettu=0, and pass the DataTable without a null check of their own to
 * AppUtilities.DataTableToPoissaoloList for conversion.
 */
using System;
using System.Data;
using System.Collections.Generic;
using asiakashallinta;


public class PoissaoloLokaaliDAO : AbsenceRepository
{
    GeneerinenLokaaliDAO<Poissaolo> genDao = new GeneerinenLokaaliDAO<Poissaolo>();

    public int tallenna(Poissaolo poissaolo)
    {
        return genDao.tallenna(poissaolo);
    }
    
    public void tallenna(List<Poissaolo> talletettavat)
    {
        genDao.tallenna(talletettavat);
    }

    public void paivita(Poissaolo poissaolo)
    {
        genDao.paivita(poissaolo);
    }

    public List<Poissaolo> haeTekijalla(int tekija_id)
    {
        TableGateway tlokaali = new TableGateway("poissaolot");
        DataTable haetut = tlokaali.FindWhere("(tyontekija_id="+tekija_id+ " AND poistettu=0)");
        return AppUtilities.DataTableToPoissaoloList(haetut);
    }

    public List<Poissaolo> haePaivanPoissaolot(DateTime paivamaara)
    {
        TableGateway tlokaali = new TableGateway("poissaolot");
        // DATE() on both sides compares only the day, so the time part of paivamaara is ignored
        // and every absence starting on that day matches.
        DataTable haetut = tlokaali.FindWhere("(DATE(alkaa)=date('"+paivamaara.ToString("s")+"') AND poistettu=0)");
        return AppUtilities.DataTableToPoissaoloList(haetut);
    }

    public List<Poissaolo> haeViikonPoissaolot(DateTime paivamaara, DateTime loppu)
    {
        TableGateway tlokaali = new TableGateway("poissaolot");
        // Both ends are inclusive and only the start day alkaa is tested, so an absence is picked
        // by the day it begins.
        DataTable haetut = tlokaali.FindWhere("(DATE(alkaa) >= date('" + paivamaara.ToString("s") + "') AND DATE(alkaa) <= date('" + loppu.ToString("s") + "') AND poistettu=0)");
        return AppUtilities.DataTableToPoissaoloList(haetut);
    }

    public List<Poissaolo> haeUudemmat(DateTime timestamp)
    {
        return genDao.haeUudemmat(timestamp);
    }

    public List<Poissaolo> annaKaikki()
    {
        return genDao.annaKaikki();
    }
}
