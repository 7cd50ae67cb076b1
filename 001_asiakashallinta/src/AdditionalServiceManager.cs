/*
 * Stores and reads Lisapalvelu records. Most calls go straight to the GeneerinenLokaaliDAO held in
 * the genDao field. haeKaynnilla is the exception: it queries the "lisapalvelut" table through
 * TableGateway and converts the rows with AppUtilities.
 */
using System;
using System.Collections.Generic;
using System.Data;
using asiakashallinta;

public class AdditionalServiceManager : IAdditionalServiceManager
{
    public int tallenna( Lisapalvelu lisapalvelu )
    {
       return genDao.tallenna( lisapalvelu );
    }

    public void tallenna( List<Lisapalvelu> lista )
    {
        genDao.tallenna( lista );
    }

    public void paivita( Lisapalvelu lisapalvelu )
    {
        genDao.paivita( lisapalvelu );
    }

    public List<Lisapalvelu> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public Lisapalvelu annaIdlla( int id )
    {
        return genDao.annaIdlla( id );
    }

    public List<Lisapalvelu> haeKaynnilla( int kaynti_id )
    {
        TableGateway lh = new TableGateway( "lisapalvelut" );
        // Keeps only non-deleted rows of Tapahtuma_tyyppi 1 for this visit id. ReferralService2
        // uses the same type value 1 to link additional services to visits.
        DataTable riv = lh.FindWhere( "Tapahtuma_id=" + kaynti_id.ToString() + " and Poistettu=0 and Tapahtuma_tyyppi=1" );
  
        List<Lisapalvelu> lp_lista = new List<Lisapalvelu>();

        // A null or empty table gives an empty list instead of null, so callers can iterate the
        // result directly.
        if ( riv == null )
            return lp_lista;

        if ( riv.Rows.Count == 0 )
            return lp_lista;

        return AppUtilities.DataTableToLisapalveluList( riv );
    }

    public List<Lisapalvelu> haeUudemmat( DateTime timestamp_in )
    {
        return genDao.haeUudemmat( timestamp_in );
    }

    // Atribuutit

    GeneerinenLokaaliDAO<Lisapalvelu> genDao = new GeneerinenLokaaliDAO<Lisapalvelu>();
}
