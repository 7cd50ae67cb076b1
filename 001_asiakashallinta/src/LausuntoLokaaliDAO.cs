/*
 * Stores and fetches statements in the local store. The generic DAO field handles saving, updating
 * and bulk reads, and one extra query reads a customer's statements straight from the lausunnot
 * table.
 */
using System;
using System.Data;
using System.Collections.Generic;
using asiakashallinta;

public class LausuntoLokaaliDAO : ILausuntoDAO
{
    GeneerinenLokaaliDAO<Lausunto> genDao = new GeneerinenLokaaliDAO<Lausunto>();

    public int tallenna(Lausunto lausunto){
        return genDao.tallenna(lausunto);
    }

    public void tallenna(List<Lausunto> lausunnot){
        genDao.tallenna(lausunnot);
    }

    public void paivita(Lausunto lausunto){
        genDao.paivita(lausunto);
    }

    public List<Lausunto> annaKaikki()
    {
        return genDao.annaKaikki();
    }

    public List<asiakashallinta.Lausunto> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }

    /// <summary>
    /// Hakee asiakkaan poistamattomat lausunnot
    /// </summary>
    /// <param name="asiakas_id"></param>
    /// <returns></returns>
    public List<Lausunto> haeAsiakkaanLausunnot(int asiakas_id)
    {
        TableGateway tlokaali = new TableGateway("lausunnot");

        // Only this customer's rows with Poistettu=0 are selected; the int id is written into the
        // condition as a number.
        DataTable haetut = tlokaali.FindWhere("Asiakas_id=" + asiakas_id + " and Poistettu=0");

        List<Lausunto> lausunnot = new List<Lausunto>();
        // A null result gives an empty list. An empty table needs no separate check, because the
        // loop below then adds nothing; each row is turned into a Lausunto by its DataRow
        // constructor.
        if (haetut == null)
        {
            return lausunnot;
        }
        //Käydään hakutuloksissa rivit läpi ja talletetaan ne oliolistaan
        foreach (DataRow rlausunto in haetut.Rows)
        {
            lausunnot.Add(new Lausunto(rlausunto));
        }
        return lausunnot;
    }
}
