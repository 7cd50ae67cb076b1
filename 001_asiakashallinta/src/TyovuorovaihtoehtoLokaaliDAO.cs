/*
 * Local-database ITyovuorovaihtoehtoDAO for Tyovuorovaihtoehto records. Saving, updating, listing,
 * lookup by id through annaVaihtoehto and haeUudemmat forward to a per-instance
 * GeneerinenLokaaliDAO<Tyovuorovaihtoehto>. Only haeUudemmatTaiLokaalillaTimestampilla bypasses
 * it: it asks a TableGateway over the tyovuorovaihtoehdot table for rows and builds one
 * Tyovuorovaihtoehto per DataRow, so which rows qualify is decided by the gateway.
 */
using System;
using System.Collections.Generic;
using System.Data;
using asiakashallinta;

public class TyovuorovaihtoehtoLokaaliDAO : ITyovuorovaihtoehtoDAO
{
    GeneerinenLokaaliDAO<Tyovuorovaihtoehto> genDao = new GeneerinenLokaaliDAO<Tyovuorovaihtoehto>();
    public Int32 tallenna(Tyovuorovaihtoehto tyovuorovaihtoehto)
    {
        return genDao.tallenna(tyovuorovaihtoehto);
    }
    public void tallenna(List<Tyovuorovaihtoehto> lausunnot)
    {
        genDao.tallenna(lausunnot);
    }
    public void paivita(Tyovuorovaihtoehto tyovuorovaihtoehto)
    {
        genDao.paivita(tyovuorovaihtoehto);
    }
    public Tyovuorovaihtoehto annaVaihtoehto(int id)
    {
        return genDao.annaIdlla(id);
    }
    public List<Tyovuorovaihtoehto> annaKaikki()
    {
        return genDao.annaKaikki();
    }
    public List<Tyovuorovaihtoehto> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
    public List<Tyovuorovaihtoehto> haeUudemmatTaiLokaalillaTimestampilla(DateTime timestamp_in)
    {
        List<Tyovuorovaihtoehto> lista = new List<Tyovuorovaihtoehto>();
        try
        {
            TableGateway db = new TableGateway("tyovuorovaihtoehdot");
            DataTable taulu = db.HaeUudemmatTaiLokaalillaTimestampilla(timestamp_in);
            // An empty DataTable yields an empty list; any exception from the gateway or the row
            // constructor propagates to the caller.
            foreach (DataRow rivi in taulu.Rows)
            {
                lista.Add(new Tyovuorovaihtoehto(rivi));
            }
        }
        catch (Exception e)
        {
            throw e;
        }
        return lista;
    }
}
