/*
 * Local-database IToimenpideDAO for Toimenpide records; each method, saving one or a list,
 * updating, lookup by id through annaToimenpide, listing and haeUudemmat, forwards its arguments
 * unchanged to the GeneerinenLokaaliDAO<Toimenpide> held per instance, so all results come from
 * that generic class.
 */
using System;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class ToimenpideLokaaliDAO : IToimenpideDAO
    {
        GeneerinenLokaaliDAO<Toimenpide> genDao = new GeneerinenLokaaliDAO<Toimenpide>();
        public Int32 tallenna(Toimenpide tp)
        {
            return genDao.tallenna(tp);
        }
        public void tallenna(List<Toimenpide> lista)
        {
            genDao.tallenna(lista);
        }
        public void paivita(Toimenpide tp)
        {
            genDao.paivita(tp);
        }
        public Toimenpide annaToimenpide(int id)
        {
            return genDao.annaIdlla(id);
        }
        public List<Toimenpide> annaKaikki()
        {
            return genDao.annaKaikki();
        }
        public List<Toimenpide> haeUudemmat(DateTime timestamp)
        {
            return genDao.haeUudemmat(timestamp);
        }
    }
}
