/*
 * Employee repository over local storage. Saving, updating, fetching by id, fetching newer rows
 * and fetching all rows pass straight to a generic DAO for Tyontekija. Login instead queries the
 * tyontekijat table through TableGateway, with a WHERE text built from the quoted username and
 * password.
 */
using System;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class TyontekijaLokaaliDAO : EmployeeRepository
    {
        private GeneerinenLokaaliDAO<Tyontekija> genDao = new GeneerinenLokaaliDAO<Tyontekija>();

        public int tallenna(Tyontekija tyontekija)
        {
            return genDao.tallenna(tyontekija);
        }

        public void tallenna(List<Tyontekija> tyontekijat)
        {
            genDao.tallenna(tyontekijat);
        }

        public Tyontekija annaTyontekija(int id)
        {
            return genDao.annaIdlla(id);
        }

        public void paivita(Tyontekija tyontekija)
        {
            genDao.paivita(tyontekija);
        }

        public List<Tyontekija> haeUudemmat(DateTime timestamp_in)
        {
                return genDao.haeUudemmat(timestamp_in);    
        }

        public List<Tyontekija> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public Tyontekija kirjauduSisaan(String tunnus, String salasana)
        {
            TableGateway kysely = new TableGateway("tyontekijat");

            // Returns the first matching row as a Tyontekija, or null when the query yields null
            // or no rows.
            System.Data.DataTable tulokset = kysely.FindWhere("Kayttajatunnus = '" + lainaa(tunnus) + "' AND Salasana = '" + lainaa(salasana) + "'");
            if (tulokset == null)
            {
                return null;
            }
            else
            {
                if (tulokset.Rows.Count < 1)
                {
                    return null;
                }
                else
                {
                    return new Tyontekija(tulokset.Rows[0]);
                }
            }
        }

        // kahdentaa heittomerkit, jotta arvo pysyy SQL-merkkijonon sisällä
        private static String lainaa(String arvo)
        {
            // A null argument becomes an empty string; for example, O'Neil becomes O''Neil.
            return (arvo ?? "").Replace("'", "''");
        }
    }
}
