/*
 * Stores and searches Kaynti visit records. Saving and id or timestamp lookups go to
 * GeneerinenLokaaliDAO; the other lookups query "kaynnit" through TableGateway. The name searches
 * use muodostaHakustring to build a FROM/WHERE fragment that matches visits whose customer, or
 * whose employee, matches every search word. Callers then append conditions for deletion, date
 * range and employees.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class KayntiLokaaliDAO : IKayntiDAO
    {
        public int tallenna( Kaynti kaynti )
        {
            return genDao.tallenna( kaynti );
        }

        public void tallenna( List<Kaynti> kaynnit )
        {
            genDao.tallenna( kaynnit );
        }

        public void paivita( Kaynti kaynti )
        {
            genDao.paivita( kaynti );
        }

        public Kaynti annaKaynti( int id )
        {
            return genDao.annaIdlla( id );
        }

        public List<Kaynti> haeSanalla( string[] sanat )
        {
            TableGateway lh = new TableGateway( "kaynnit" );
            // The fragment begins with "from", so prefixing "select * " makes a complete query.
            // Its whole OR condition sits in one pair of parentheses, so the appended poistettu
            // filter applies to both branches.
            DataTable rivit = lh.Query( "select * " + muodostaHakustring( sanat ) + " and (kaynti.poistettu=0)" );

            return AppUtilities.DataTableToKayntiList( rivit );
        }

        public List<Kaynti> haeSanalla( string[] sanat, DateTime alku_pvm_in, DateTime loppu_pvm_in, List<int> tyontekija_idt )
        {
            TableGateway lh = new TableGateway( "kaynnit" );

            //haku ehdot SQL
            string haku_str = muodostaHakustring( sanat );
            // The "s" format gives yyyy-MM-ddTHH:mm:ss. BETWEEN includes both end points.
            string alku_pvm = alku_pvm_in.ToString( "s" );
            string loppu_pvm = loppu_pvm_in.ToString( "s" );

            haku_str = haku_str + " and ( kaynti.Paivamaara between '" + alku_pvm + "' and '" + loppu_pvm + "' ) and (kaynti.poistettu=0)";

            // A null or empty list adds no employee filter. The list [3, 8] appends "and (
            // kaynti.Tyontekija_id = 3 or kaynti.Tyontekija_id = 8 ) ".
            if ( tyontekija_idt != null && tyontekija_idt.Count > 0 )
            {
                haku_str = haku_str + " and ( ";

                for ( int i = 0; i < tyontekija_idt.Count; i++ )
                {
                    haku_str = haku_str + "kaynti.Tyontekija_id = " + tyontekija_idt[ i ];

                    if ( i < tyontekija_idt.Count - 1 )
                    {
                        haku_str = haku_str + " or ";
                    }
                }

                haku_str = haku_str + " ) ";
            }
            DataTable rivit = lh.Query( "select * " + haku_str );

            return AppUtilities.DataTableToKayntiList( rivit );
        }

        public List<Kaynti> haeAsiakkaalla( int asiakas_id )
        {
            TableGateway lh = new TableGateway( "kaynnit" );
            // A null or empty result gives an empty list rather than null.
            DataTable rivit = lh.FindWhere( "Asiakas_id=" + asiakas_id + " and Poistettu=0" );

            List<Kaynti> kaynnit = new List<Kaynti>();

            if ( rivit == null )
                return kaynnit;

            if ( rivit.Rows.Count == 0 )
                return kaynnit;

            return AppUtilities.DataTableToKayntiList( rivit );
        }

        public List<Kaynti> haeVarauksella( int varaus_id )
        {
            TableGateway lh = new TableGateway( "kaynnit" );
            // The reservation id is matched against the Luku2 column.
            DataTable rivit = lh.FindWhere( "Luku2=" + varaus_id + " and Poistettu=0" );

            List<Kaynti> kaynnit = new List<Kaynti>();
            if ( rivit == null )
                return kaynnit;

            if ( rivit.Rows.Count == 0 )
                return kaynnit;

            return AppUtilities.DataTableToKayntiList( rivit );
        }

        public List<Kaynti> haeUudemmat( DateTime timestamp )
        {
            return genDao.haeUudemmat( timestamp );
        }

        private string muodostaHakustring( string[] sanat )
        {
            // Each word must appear in the customer's first or last name, and the words are joined
            // with "and". For ["ab", "cd"], a customer matches only if some name field contains
            // "ab" and some name field contains "cd".
            string haku_str = "from kaynnit as kaynti where ( kaynti.Asiakas_id in (select asiakas.Asiakas_id from asiakkaat as asiakas where ( ";

            for ( int i = 0; i < sanat.Length; i++ )
            {
                haku_str = haku_str + "( "
                    + "asiakas.Etunimi like '%" + suojaa( sanat[ i ] ) + "%' or "
                    + "asiakas.Sukunimi like '%" + suojaa( sanat[ i ] ) + "%' ) ";

                if ( i != sanat.Length - 1 )
                {
                    haku_str = haku_str + " and ";
                }

            }

            // Closes the word group and the customer subquery. The employee branch below is joined
            // with "or".
            haku_str = haku_str + " ) )";

            //tyontekijaan perustuvat hakuehdot
            haku_str = haku_str + " or kaynti.Tyontekija_id in (select hieroja.Tyontekija_id from tyontekijat as hieroja where ( ";

            // Applies the same all-words rule to employees' first and last names.
            for ( int i = 0; i < sanat.Length; i++ )
            {
                haku_str = haku_str + "( "
                    + "hieroja.Etunimi like '%" + suojaa( sanat[ i ] ) + "%' or "
                    + "hieroja.Sukunimi like '%" + suojaa( sanat[ i ] ) + "%' ) ";

                if ( i != sanat.Length - 1 )
                {
                    haku_str = haku_str + " and ";
                }

            }

            // Closes the employee word group, its subquery and the parenthesis opened after
            // "where".
            haku_str = haku_str + " ) ) )";

            return haku_str;
        }

        private static string suojaa( string arvo )
        {
            // Doubles single quotes so the word stays inside its literal. A null word becomes
            // empty, and LIKE '%%' matches any non-null name.
            return arvo == null ? "" : arvo.Replace( "'", "''" );
        }

        public List<Kaynti> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        // Attribuutit
        GeneerinenLokaaliDAO<Kaynti> genDao = new GeneerinenLokaaliDAO<Kaynti>();
    }
}
