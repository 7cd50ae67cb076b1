/*
 * Local-database ITyoryhmaDAO for Tyoryhma records. Saving, updating, listing, lookup by id and
 * haeUudemmat forward to a per-instance GeneerinenLokaaliDAO<Tyoryhma>. Only
 * haeUudemmatTaiLokaalillaTimestampilla bypasses it: it asks a TableGateway over the tyoryhmat
 * table for rows and builds one Tyoryhma per DataRow, so which rows qualify is decided by the
 * gateway.
 */
using System;
using System.Collections.Generic;
using System.Data;
using asiakashallinta;

public class TyoryhmaLokaaliDAO : ITyoryhmaDAO
{
    GeneerinenLokaaliDAO<Tyoryhma> genDao = new GeneerinenLokaaliDAO<Tyoryhma>();
    public Int32 tallenna(Tyoryhma tyoryhma)
    {
        return genDao.tallenna(tyoryhma);
    }
    public void tallenna(List<Tyoryhma> lausunnot)
    {
        genDao.tallenna(lausunnot);
    }
    public void paivita(Tyoryhma tyoryhma)
    {
        genDao.paivita(tyoryhma);
    }
    public List<Tyoryhma> annaKaikki()
    {
        return genDao.annaKaikki();
    }
    public Tyoryhma annaTyoryhma(int id)
    {
        return genDao.annaIdlla(id);
    }
    public List<Tyoryhma> haeUudemmat(DateTime timestamp_in)
    {
        return genDao.haeUudemmat(timestamp_in);
    }
    public List<Tyoryhma> haeUudemmatTaiLokaalillaTimestampilla(DateTime timestamp_in)
    {
        List<Tyoryhma> lista = new List<Tyoryhma>();
        try
        {
            TableGateway db = new TableGateway("tyoryhmat");
            DataTable taulu = db.HaeUudemmatTaiLokaalillaTimestampilla(timestamp_in);
            // An empty DataTable yields an empty list; any exception from the gateway or the row
            // constructor propagates to the caller.
            foreach (DataRow rivi in taulu.Rows)
            {
                lista.Add(new Tyoryhma(rivi));
            }
        }
        catch (Exception e)
        {
            throw e;
        }
        return lista;
    }
}
