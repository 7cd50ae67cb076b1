/*
 * Reads and writes invoices in the local store. Plain save, update, fetch-all, fetch-by-id and
 * changed-since calls go straight to one shared generic DAO. The two search methods build their
 * own SQL WHERE text instead, run it against the laskut table through a TableGateway, and convert
 * the resulting DataTable to Lasku objects with AppUtilities.
 */
using System;
using System.Data;
using System.Collections.Generic;
using asiakashallinta;

public class LaskuLokaaliDAO : InvoiceRepository
{
    /// <summary>
    /// One generic DAO instance per repository object serves every call that needs no custom query.
    /// </summary>
    GeneerinenLokaaliDAO<Lasku> genDao = new GeneerinenLokaaliDAO<Lasku>();


    public int tallenna(Lasku lasku){
        return genDao.tallenna(lasku);
    }

    public void tallenna(List<Lasku> laskut){
        genDao.tallenna(laskut);
    }

    public void paivita(Lasku lasku){
        genDao.paivita(lasku);
    }

    public List<Lasku> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<Lasku> annaValilta(String haku, DateTime alku, DateTime loppu)
    {
        TableGateway tlokaali = new TableGateway("laskut");
        // Both bounds are inclusive and formatted with the sortable "s" pattern
        // (yyyy-MM-ddTHH:mm:ss), so the time of day in alku and loppu is part of the comparison.
        String annaValiltaHaku = "Paivamaara >= '" + alku.ToString("s") + "' AND Paivamaara <= '" + loppu.ToString("s") + "'";
        // Only the length is tested here, so text made only of spaces still goes to luoHakuString;
        // the word conditions are put in front of the same date range.
        if (haku.Length > 0)
        {
            annaValiltaHaku = luoHakuString(haku) + " AND Paivamaara >= '" + alku.ToString("s") + "' AND Paivamaara <= '" + loppu.ToString("s") + "'";
        }
        DataTable haetut = tlokaali.FindWhere(annaValiltaHaku);

        List<Lasku> laskut = new List<Lasku>();
        // A null table and an empty one both give a new empty list, so these two paths hand back a
        // list rather than null.
        if (haetut == null)
        {
            return laskut;
        }
        else if (haetut.Rows.Count == 0)
        {
            //Palautetaan tyhjä lista
            return laskut;
        }
        return AppUtilities.dataTableLaskulistaksi(haetut);
    }

    public List<Lasku> haeHakusanalla(String haku)
    {
        TableGateway tlokaali = new TableGateway("laskut");
        DataTable haetut;
        // If the text is blank after trimming, every row of laskut is selected; otherwise the
        // trimmed text becomes the word filter.
        if (haku.Trim().Length > 0)
        {
            String hakuteksti;
            hakuteksti = luoHakuString(haku.Trim());
            haetut = tlokaali.FindWhere(hakuteksti);
        }
        else
        {
            haetut = tlokaali.SelectAll();
        }
        List<Lasku> laskut = new List<Lasku>();
        if (haetut == null)
        {
            return laskut;
        }
        else if (haetut.Rows.Count == 0)
        {
            //Palautetaan tyhjä lista
            return laskut;
        }

        return AppUtilities.dataTableLaskulistaksi(haetut);
    }

    public Lasku annaLasku(int id)
    {
        return genDao.annaIdlla(id);
    }

    public List<Lasku> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }

    /// <summary>
    /// Each space-separated word yields one parenthesised group. An invoice matches a group when
    /// its reference number starts with the word, or when its customer or payer has the word inside
    /// Etunimi, Sukunimi or Teksti6 or exactly equal to Teksti7. Groups are joined with and, so
    /// every word must match somewhere: "ab cd" gives ( ...ab... ) and ( ...cd... ).
    /// </summary>
    private String luoHakuString(String hakuteksti)
    {
        String haku = "";
        String[] hakuosat = hakuteksti.Split(' ');
        //Joka sanalla haetaan sekä laskun viitenumerot, asiakkaiden yhteyshenkilöidentietoja että nimiä
        for (int i = 0; i < hakuosat.Length; i++)
        {
            // Each apostrophe is doubled so the word stays inside its quoted SQL literal, e.g.
            // ab'c becomes ab''c.
            String sana = hakuosat[i].Replace("'", "''");
            haku += " ( Viitenumero like '" + sana + "%'";
            haku += " or Asiakas_id in ( select asiakas.Asiakas_id from asiakkaat as asiakas where asiakas.Etunimi like '%" + sana + "%' or asiakas.Sukunimi like '%" + sana + "%' or asiakas.Teksti6 like '%" + sana + "%' or asiakas.Teksti7 = '" + sana + "' )";
            haku += " or Maksaja_id in ( select asiakas.Asiakas_id from asiakkaat as asiakas where asiakas.Etunimi like '%" + sana + "%' or asiakas.Sukunimi like '%" + sana + "%' or asiakas.Teksti6 like '%" + sana + "%' or asiakas.Teksti7 = '" + sana + "' ) ) "; //Viimeinen=> sulkee suuren sulun eli haun ( .... )
            // The and goes only between groups, never after the last one.
            if (i < hakuosat.Length - 1)
            {
                haku += " and ";
            }
        }
        return haku;
    }
}
