/*
 * Stores and lists Asiakasryhma records by passing each call directly to one GeneerinenLokaaliDAO
 * instance held in a field. It adds no filtering or checks, so null or duplicate input behaves
 * however that DAO handles it.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class CustomerGroupService2 : ICustomerGroupService
{
    public int tallenna( Asiakasryhma aryhma )
    {
        return genDao.tallenna( aryhma );
    }

    public void tallenna( List<Asiakasryhma> aryhmat )
    {
        genDao.tallenna( aryhmat );
    }

    public void paivita( Asiakasryhma aryhma )
    {
        genDao.paivita( aryhma );
    }

    public List<Asiakasryhma> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Asiakasryhma> haeUudemmat( DateTime timestamp_in )
    {
        return genDao.haeUudemmat( timestamp_in );
    }

    // Atribuutit

    GeneerinenLokaaliDAO<Asiakasryhma> genDao = new GeneerinenLokaaliDAO<Asiakasryhma>();
}
