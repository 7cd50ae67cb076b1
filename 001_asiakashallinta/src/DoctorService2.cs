/*
 * Stores and reads Laakari records, including lookup by id and by change timestamp. Every call is
 * passed unchanged to one GeneerinenLokaaliDAO instance held in a field. No filtering, validation
 * or conversion happens here.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class DoctorService2 : IDoctorService
{
    public int tallenna( Laakari laakari )
    {
        return genDao.tallenna( laakari );
    }

    public void tallenna( List<Laakari> laakarit )
    {
        genDao.tallenna( laakarit );
    }

    public void paivita( Laakari laakari )
    {
        genDao.paivita( laakari );
    }

    public List<Laakari> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public Laakari annaLaakari( int id )
    {
        return genDao.annaIdlla( id );
    }

    public List<Laakari> haeUudemmat( DateTime timestamp_in )
    {
        return genDao.haeUudemmat( timestamp_in );
    }

    // Atribuutit

    GeneerinenLokaaliDAO<Laakari> genDao = new GeneerinenLokaaliDAO<Laakari>();
}
