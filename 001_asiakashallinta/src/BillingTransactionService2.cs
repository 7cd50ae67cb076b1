/*
 * Persists and queries Laskutapahtuma records. Saving, updating, listing and timestamp queries go
 * to one shared GeneerinenLokaaliDAO field. Each hae* lookup builds a condition string for
 * TableGateway.FindWhere on "laskutapahtumat" and converts the rows with AppUtilities. These
 * lookups return an empty list when the table is null or has no rows. haeSeliteEhdotukset instead
 * runs a full SQL query that returns description suggestions.
 */
using System;
using System.Collections.Generic;
using System.Data;
using asiakashallinta;

public class BillingTransactionService2 : IBillingTransactionService
{
    public int tallenna( Laskutapahtuma laskutapahtuma )
    {
        return genDao.tallenna( laskutapahtuma );
    }

    public void tallenna( List<Laskutapahtuma> laskutapahtumat )
    {
        genDao.tallenna( laskutapahtumat );
    }

    public void paivita( Laskutapahtuma laskutapahtuma )
    {
        genDao.paivita( laskutapahtuma );
    }

    public List<Laskutapahtuma> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public Laskutapahtuma annaLaskutapa( int id )
    {
        return genDao.annaIdlla( id );
    }

    public List<Laskutapahtuma> haeUudemmat( DateTime timestamp_in )
    {
        return genDao.haeUudemmat( timestamp_in );
    }

    public List<Laskutapahtuma> haeLaskuilla( List<Lasku> laskut )
    {
        TableGateway lh = new TableGateway( "laskutapahtumat" );

        // Builds an IN clause from the invoice ids. For invoices with ids 4 and 9 the loop
        // produces "Lasku_id IN (4,9)". The comma is added only between items, never after the
        // last one.
        string id_sql_lisays = "Lasku_id IN (";

        for ( int i = 0; i < laskut.Count; i++ )
        {
            id_sql_lisays = id_sql_lisays + laskut[i].Lasku_id.ToString();

            if ( i < laskut.Count-1 )
                id_sql_lisays = id_sql_lisays + ",";
        }

        id_sql_lisays = id_sql_lisays + ")";

        // This condition has no Poistettu filter, so every transaction row of the listed invoices
        // is returned.
        DataTable rivit = lh.FindWhere( id_sql_lisays );

        List<Laskutapahtuma> laskutapahtumat = new List<Laskutapahtuma>();

        if ( rivit == null )
            return laskutapahtumat;

        if ( rivit.Rows.Count == 0 )
            return laskutapahtumat;

        return AppUtilities.DataTableToLaskutapahtumaList( rivit );
    }

    public List<Laskutapahtuma> haeVarauksella( int varaus_id )
    {
        TableGateway lh = new TableGateway( "laskutapahtumat" );
        // Tapahtuma_id is read through Tyyppi. Here type 3 pairs it with a reservation id;
        // haeKaynnilla uses type 1 with a visit id.
        DataTable rivit = lh.FindWhere( "Tyyppi=3 and Tapahtuma_id=" + varaus_id + " and Poistettu=0" );

        List<Laskutapahtuma> laskutapahtumat = new List<Laskutapahtuma>();

        if ( rivit == null )
            return laskutapahtumat;

        if ( rivit.Rows.Count == 0 )
            return laskutapahtumat;

        return AppUtilities.DataTableToLaskutapahtumaList( rivit );
    }

    public List<Laskutapahtuma> haeKaynnilla( int kaynti_id )
    {
        TableGateway lh = new TableGateway( "laskutapahtumat" );
        // Type 1 is also the value ReferralService2.annaMaksamatonOmavastuu treats as a visit
        // transaction.
        DataTable rivit = lh.FindWhere( "Tyyppi=1 and Tapahtuma_id=" + kaynti_id + " and Poistettu=0" );

        List<Laskutapahtuma> laskutapahtumat = new List<Laskutapahtuma>();

        if ( rivit == null )
            return laskutapahtumat;

        if ( rivit.Rows.Count == 0 )
            return laskutapahtumat;

        return AppUtilities.DataTableToLaskutapahtumaList( rivit );
    }

    public List<Laskutapahtuma> haeAsiakkaalla( int asiakas_id )
    {
        TableGateway lh = new TableGateway( "laskutapahtumat" );
        // Filters by customer only, so transactions of every Tyyppi are included.
        DataTable rivit = lh.FindWhere( "Asiakas_id=" + asiakas_id + " and Poistettu=0" );

        List<Laskutapahtuma> laskutapahtumat = new List<Laskutapahtuma>();

        if ( rivit == null )
            return laskutapahtumat;

        if ( rivit.Rows.Count == 0 )
            return laskutapahtumat;

        return AppUtilities.DataTableToLaskutapahtumaList( rivit );
    }

    public List<string> haeSeliteEhdotukset( string alku )
    {
        List<string> ehdot = new List<string>();

        // Returns distinct descriptions that start with the prefix. Both the transaction and its
        // invoice must be non-deleted, and the invoice date must fall within the last six months.
        // Results are sorted by description. Single quotes are doubled so the prefix stays inside
        // the literal. A null prefix becomes empty, which matches every non-null description. The
        // "s" format writes the cutoff as yyyy-MM-ddTHH:mm:ss.
        string sql = "SELECT DISTINCT lt.selite"
                    + " FROM laskutapahtumat AS lt"
                    + " INNER JOIN laskut AS l"
                    + " ON l.lasku_id = lt.lasku_id"
                    + " WHERE lt.selite LIKE '"
                        + ( alku ?? "" ).Replace( "'", "''" ) + "%'"
                        + " AND l.poistettu = 0"
                        + " AND lt.poistettu = 0"
                        + " AND l.paivamaara >= '" + DateTime.Now.AddMonths( -6 ).ToString( "s" ) + "'"
                        + " ORDER BY lt.selite";

        TableGateway lh = new TableGateway( "laskutapahtumat" );
        DataTable rivit = lh.CustomSql( sql );

        foreach ( DataRow rivi in rivit.Rows )
        {
            // Column 0 is the selected selite column; each value is cast to string.
            ehdot.Add( ( string )rivi[ 0 ] );
        }

        return ehdot;
    }

    // Atribuutit

    GeneerinenLokaaliDAO<Laskutapahtuma> genDao = new GeneerinenLokaaliDAO<Laskutapahtuma>();
}
