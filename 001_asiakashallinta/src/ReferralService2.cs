/*
 * Handles Lahete records and works out how much of a referral's Omavastuu is still unpaid. Saving
 * and lookups go to GeneerinenLokaaliDAO, and haeAsiakkaanLahetteet reads the "lahetteet" table
 * through TableGateway. annaMaksamatonOmavastuu(int) loads all visits, billing transactions,
 * additional services, referral procedures and procedure usages, then filters them in memory. The
 * list overload collects the distinct referral ids behind the given usages and adds up the
 * single-referral result for each.
 */
using System;
using System.Collections.Generic;
using System.Data;
using asiakashallinta;

public class ReferralService2 : IReferralService
{
    public int tallenna( Lahete lahete )
    {
        return genDao.tallenna( lahete );
    }

    public void tallenna( List<Lahete> lahetteet )
    {
        genDao.tallenna( lahetteet );
    }

    public void paivita( Lahete lahete )
    {
        genDao.paivita( lahete );
    }

    public Lahete annaLahete( int lahete_id )
    {
        return genDao.annaIdlla( lahete_id );
    }

    public List<Lahete> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Lahete> haeUudemmat( DateTime timestamp_in )
    {
        return genDao.haeUudemmat( timestamp_in );
    }

    public List<Lahete> haeAsiakkaanLahetteet( int asiakas_id )
    {
        TableGateway lh = new TableGateway( "lahetteet" );
        // A null table returns the empty list; an empty table also returns it, because the loop
        // never runs.
        DataTable rivit = lh.FindWhere( "Asiakas_id=" + asiakas_id + " and Poistettu=0" );
        List<Lahete> lahetteet = new List<Lahete>();

        if ( rivit == null )
            return lahetteet;

        foreach ( DataRow rivi in rivit.Rows )
        {
            // Each row is converted with the Lahete constructor that takes a DataRow.
            Lahete lahete = new Lahete( rivi );
            lahetteet.Add( lahete );
        }

        return lahetteet;
    }

    // Lähetteen omavastuu vähennettynä laskutettujen käyntien ja lisäpalveluiden toimenpiteiden korvauksilla
    public decimal annaMaksamatonOmavastuu( int lahete_id )
    {
        // alustetaan tarvittavat DAO-oliot
        LahetteenToimenpideLokaaliDAO ltpdao = new LahetteenToimenpideLokaaliDAO();
        // Each of these service and DAO objects is created fresh on every call and has its own DAO
        // field.
        BillingTransactionService2 ltdao = new BillingTransactionService2();
        KayntiLokaaliDAO kdao = new KayntiLokaaliDAO();
        AdditionalServiceManager lpdao = new AdditionalServiceManager();
        PalvelunToimenpideLokaaliDAO ptpdao = new PalvelunToimenpideLokaaliDAO();
        ReferralService2 ldao = new ReferralService2();
        
        List<LahetteenToimenpide> ltpiteet = new List<LahetteenToimenpide>();
        
        // Pitää hakea kaikki laskutapahtumista ne laskutapahtumat, jotka varaavat laskutapahtumaresursseja --> kaynnit ja lisapalvelut
        List<Kaynti> kaikkiKaynnit = kdao.annaKaikki();
        
        List<Kaynti> oikeatKaynnit = new List<Kaynti>();
        List<Lisapalvelu> oikeatLpalvelut = new List<Lisapalvelu>();
        List<PalvelunToimenpide> oikeatPTPiteet = new List<PalvelunToimenpide>();

        // Tutkitaan läheteen toimenpiteet
        foreach ( LahetteenToimenpide ltpide in ltpdao.annaKaikki() )
        {
            // Collects the procedures that belong to this referral.
            if ( ltpide.Lahete_id == lahete_id )
            {
                ltpiteet.Add( ltpide );
            }
        }

        foreach ( Laskutapahtuma lt in ltdao.annaKaikki() )
        {
            // A visit counts as billed when some type 1 transaction points at it with a nonzero
            // Lasku_id. A visit that has two such transactions is added twice.
            if ( lt.Tyyppi == 1 && lt.Lasku_id != 0 )
            {
                foreach ( Kaynti kaynti in kaikkiKaynnit )
                {
                    if ( lt.Tapahtuma_id == kaynti.Kaynti_id )
                    {
                        oikeatKaynnit.Add( kaynti );
                    }
                }
            }
        }

        // Tutkitaan laskutettujen käyntien lisäpalvelut
        foreach ( Lisapalvelu lisapalvelu in lpdao.annaKaikki() )
        {
            foreach ( Kaynti kaynti in oikeatKaynnit )
            {
                // Keeps the additional services attached to billed visits, meaning
                // Tapahtuma_tyyppi 1. A visit listed twice above also adds its services twice.
                if ( lisapalvelu.Tapahtuma_tyyppi == 1 && lisapalvelu.Tapahtuma_id == kaynti.Kaynti_id )
                {
                    oikeatLpalvelut.Add( lisapalvelu );
                }
            }
        }

        // Tutkitaan läheteiden toimenpiteiden käytöt
        foreach ( PalvelunToimenpide ptpide in ptpdao.annaKaikki() )
        {
            // loydetty ends the scan of this usage once it has been accepted, so this loop adds
            // each usage at most once. When Kaynti_id is set, Lisapalvelu_id is not checked.
            bool loydetty = false;

            foreach ( LahetteenToimenpide ltpide in ltpiteet )
            {
                if ( ptpide.LahetteenToimenpide_id == ltpide.Id )
                {
                    //Pitää tarkistaa myös kaynnit ja lisapalvelut
                    if ( ptpide.Kaynti_id != 0 )
                    {
                        foreach ( Kaynti kaynti in oikeatKaynnit )
                        {
                            if ( kaynti.Kaynti_id == ptpide.Kaynti_id )
                            {
                                oikeatPTPiteet.Add( ptpide );
                                loydetty = true;
                                break;
                            }
                        }
                    }
                    else if ( ptpide.Lisapalvelu_id != 0 )
                    {
                        foreach ( Lisapalvelu lisapalvelu in oikeatLpalvelut )
                        {
                            if ( lisapalvelu.Lisapalvelu_id == ptpide.Lisapalvelu_id )
                            {
                                oikeatPTPiteet.Add( ptpide );
                                loydetty = true;
                                break;
                            }
                        }
                    }
                }

                if ( loydetty )
                    break;
            }
        }

        // Benefitsit yms.
        decimal yhteensa_korvaukset = 0;
        foreach ( PalvelunToimenpide ptpide in oikeatPTPiteet )
        {
            // Korvaus is converted to decimal and summed over the accepted usages.
            yhteensa_korvaukset = yhteensa_korvaukset + Convert.ToDecimal(ptpide.Korvaus);
        }

        // Example: Omavastuu 100 with usages of 30 and 45 gives 25. If the usages total 120, the
        // result of -20 is clamped to 0 below.
        decimal maksamatonOmavastuu = (decimal)ldao.annaLahete( lahete_id ).Omavastuu - yhteensa_korvaukset;

        if ( maksamatonOmavastuu < 0 )
            maksamatonOmavastuu = 0;

        return maksamatonOmavastuu;
    }

    // lasketaan annettujen palvelun toimenpiteiden eri lähetteiden maksamattomat omavastuut yhteen
    public decimal annaMaksamatonOmavastuu( List<PalvelunToimenpide> pTpiteet )
    {
        // Holds the distinct referral ids found among the given usages.
        List<int> lId = new List<int>();
        decimal val;


        //listaaminen uniikkeja läheteitä varten
        LahetteenToimenpideLokaaliDAO ldao = new LahetteenToimenpideLokaaliDAO();

        foreach ( PalvelunToimenpide pTpiete in pTpiteet)
        {
            // haetaan läheteiden läheteid
            LahetteenToimenpide ltpide = ldao.annaLahetteenToimenpide( pTpiete.LahetteenToimenpide_id );
            // Example: usages from referrals 7, 7 and 9 give [7, 9], and the result is unpaid(7) +
            // unpaid(9).
            if ( !lId.Contains( ltpide.Lahete_id ) )
            {
                lId.Add(ltpide.Lahete_id);     
            }
        }
        val = 0;
        foreach ( int ID in lId )
        {
            val = val + annaMaksamatonOmavastuu( ID );
        }
        return val;

    }

    // Atribuutit

    GeneerinenLokaaliDAO<Lahete> genDao = new GeneerinenLokaaliDAO<Lahete>();
}
