/*
 * Keeps Aukiolo records so that, after a single save or update, only the record just written stays
 * active for its Toimipiste_id. Both tallenna(Aukiolo) and paivita reload every record and set
 * Poistettu to 1 on the other active records of the same site. The list overload of tallenna skips
 * this step.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class OpeningHoursService2 : IOpeningHoursService
{
    public int tallenna( Aukiolo aukiolo )
    {
        // The save runs first so that its returned id can exclude the new record from the loop
        // below.
        int aukiolo_id = genDao.tallenna( aukiolo );
        // Setataan toimipisteen aiemmat voimassaolot päättyneeksi

        List<Aukiolo> aolot = annaKaikki();

        foreach ( Aukiolo ao in aolot )
        {
            // Example: site 5 has active records 3 and 8, and the new record gets id 12. Records 3
            // and 8 are marked deleted; 12 is left as it is.
            if ( ao.Poistettu != 1 && ao.Toimipiste_id == aukiolo.Toimipiste_id && ao.Aukiolo_id != aukiolo_id )
            {
                ao.Poistettu = 1;
                suoritaPaivitys( ao );
            }
        }

        return aukiolo_id;
    }

    public void tallenna( List<Aukiolo> aolot )
    {
        genDao.tallenna( aolot );
    }

    public void paivita( Aukiolo aukiolo )
    {
        // The given record is written before the list is reloaded, so the loop sees its saved
        // state and excludes it by Aukiolo_id.
        suoritaPaivitys( aukiolo );

        List<Aukiolo> aolot = annaKaikki();

        foreach ( Aukiolo ao in aolot )
        {
            if ( ao.Poistettu != 1 &&
                ao.Toimipiste_id == aukiolo.Toimipiste_id &&
                ao.Aukiolo_id != aukiolo.Aukiolo_id )
            {
                ao.Poistettu = 1;
                suoritaPaivitys( ao );
            }
        }
    }

    public List<Aukiolo> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public Aukiolo annaIdlla( int id )
    {
        return genDao.annaIdlla( id );
    }

    public List<Aukiolo> haeUudemmat( DateTime timestamp_in )
    {
        return genDao.haeUudemmat( timestamp_in );
    }

    //--- Tietokantakyselytyypin API -----------------------------------------------------
    private void suoritaPaivitys( Aukiolo aukiolo )
    {
        genDao.paivita( aukiolo );
    }
    // Atribuutit

    GeneerinenLokaaliDAO<Aukiolo> genDao = new GeneerinenLokaaliDAO<Aukiolo>();
}
