/*
 * Handles payments in the local store. Saving, updating, id lookup and bulk reads go through a
 * shared generic DAO. The two invoice-based lookups build WHERE text for the lasku_suoritukset
 * table, run it with a TableGateway and turn non-empty results into Maksusuoritus objects via
 * AppUtilities.
 */
using System;
using System.Data;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class MaksusuoritusLokaaliDAO : IMaksusuoritusDAO
    {
        GeneerinenLokaaliDAO<Maksusuoritus> genDao = new GeneerinenLokaaliDAO<Maksusuoritus>();

        public int tallenna(Maksusuoritus maksusuoritus){
            return genDao.tallenna(maksusuoritus);
        }

        public void tallenna(List<Maksusuoritus> maksusuoritust){
            genDao.tallenna(maksusuoritust);
        }

        public void paivita(Maksusuoritus maksusuoritus){
            genDao.paivita(maksusuoritus);
        }

        public List<Maksusuoritus> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public Maksusuoritus annaMaksusuoritus(int id)
        {
            return genDao.annaIdlla(id);
        }

        public List<Maksusuoritus> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }

        public List<Maksusuoritus> haeLaskulla(int lasku_id)
        {
            TableGateway tlokaali = new TableGateway("lasku_suoritukset");
            // Selects the payments of one invoice that are not marked removed; a null or empty
            // result gives a new empty list.
            DataTable haetut = tlokaali.FindWhere("Lasku_id=" + lasku_id + " and Poistettu=0");
            List<Maksusuoritus> maksusuoritukset = new List<Maksusuoritus>();
            if (haetut == null)
            {
                return maksusuoritukset;
            }
            else if (haetut.Rows.Count == 0)
            {
                return maksusuoritukset;
            }

            return AppUtilities.dataTableMaksusuorituslistaksi(haetut);
        }

        public List<Maksusuoritus> haeLaskuilla(List<Lasku> laskut)
        {
            TableGateway tlokaali = new TableGateway("lasku_suoritukset");
            // The invoice ids are joined with commas into one IN list, so a single query covers
            // all invoices: ids 3, 7 and 9 give Lasku_id IN (3,7,9).
            String haeKyseinenSql = "Lasku_id IN (";
            for (int i = 0; i < laskut.Count; i++)
            {
                haeKyseinenSql += laskut[i].Lasku_id.ToString();

                // A comma follows every id but the last.
                if (i < laskut.Count - 1)
                {
                    haeKyseinenSql += ",";
                }
            }
            haeKyseinenSql += ")";
            DataTable haetut = tlokaali.FindWhere(haeKyseinenSql);
            List<Maksusuoritus> maksusuoritukset = new List<Maksusuoritus>();
            // As in haeLaskulla, null and empty results become an empty list rather than null.
            if (haetut == null)
            {
                return maksusuoritukset;
            }
            else if (haetut.Rows.Count == 0)
            {
                return maksusuoritukset;
            }
            return AppUtilities.dataTableMaksusuorituslistaksi(haetut);
        }
    }
}
