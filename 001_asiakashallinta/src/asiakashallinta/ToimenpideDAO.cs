/*
 * Persists and loads Toimenpide records by delegating each operation unchanged to a
 * GeneerinenDAO<Toimenpide> held by the instance. None of these methods reads or fills the static
 * Toimenpide.Toimenpiteet list.
 */
using System;
using System.Collections.Generic;
using log4net;
using NHibernate;
using NHibernate.Criterion;
using System.Windows.Forms;
using Utils.MessageBoxExLib;

namespace asiakashallinta
{
    public class ToimenpideDAO : IToimenpideDAO
    {
        GeneerinenDAO<Toimenpide> genDao = new GeneerinenDAO<Toimenpide>();
        public ToimenpideDAO() { }

        public int tallenna(Toimenpide tp)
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

        /// <summary>
        /// Fetches one record by database id through the helper's annaIdlla.
        /// </summary>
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
