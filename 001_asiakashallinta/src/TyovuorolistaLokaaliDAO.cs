/*
 * Local-database ITyovuorolistaDAO for Tyovuorolista records. Saving, updating, listing and
 * haeUudemmat forward to a per-instance GeneerinenLokaaliDAO<Tyovuorolista>. Only
 * haeUudemmatTaiLokaalillaTimestampilla bypasses it: it asks a TableGateway over the
 * tyovuorolistat table for rows and builds one Tyovuorolista per DataRow, so which rows qualify is
 * decided by the gateway.
 */
using System;
using System.Collections.Generic;
using System.Data;
using asiakashallinta;

public class TyovuorolistaLokaaliDAO : ITyovuorolistaDAO
{
    GeneerinenLokaaliDAO<Tyovuorolista> genDao = new GeneerinenLokaaliDAO<Tyovuorolista>();
    public Int32 tallenna(Tyovuorolista tyovuorolista)
    {
        return genDao.tallenna(tyovuorolista);
    }
    public void tallenna(List<Tyovuorolista> lausunnot)
    {
        genDao.tallenna(lausunnot);
    }
    public void paivita(Tyovuorolista tyovuorolista)
    {
        genDao.paivita(tyovuorolista);
    }
    public List<Tyovuorolista> annaKaikki()
    {
        return genDao.annaKaikki();
    }
    public List<Tyovuorolista> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
    public List<Tyovuorolista> haeUudemmatTaiLokaalillaTimestampilla(DateTime timestamp_in)
    {
        List<Tyovuorolista> lista = new List<Tyovuorolista>();
        try
        {
            TableGateway db = new TableGateway("tyovuorolistat");
            DataTable taulu = db.HaeUudemmatTaiLokaalillaTimestampilla(timestamp_in);
            // An empty DataTable yields an empty list; any exception from the gateway or the row
            // constructor propagates to the caller.
            foreach (DataRow rivi in taulu.Rows)
            {
                lista.Add(new Tyovuorolista(rivi));
            }
        }
        catch (Exception e)
        {
            throw e;
        }
        return lista;
    }
}
