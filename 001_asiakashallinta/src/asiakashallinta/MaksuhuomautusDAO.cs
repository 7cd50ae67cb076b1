/*
 * Persists Maksuhuomautus records by passing every call, including lookup by id, straight to one
 * GeneerinenDAO<Maksuhuomautus>. The class adds no queries, checks or transactions of its own.
 */
using System;
using System.Collections.Generic;
using log4net;

namespace asiakashallinta
{
    public class MaksuhuomautusDAO : IMaksuhuomautusDAO
    {
        GeneerinenDAO<Maksuhuomautus> genDao = new GeneerinenDAO<Maksuhuomautus>();
        private static ILog log = LogManager.GetLogger(typeof(MaksuhuomautusDAO));

        public int tallenna(Maksuhuomautus huom)
        {
            return genDao.tallenna(huom);
        }

        public void tallenna(List<Maksuhuomautus> lista)
        {
            genDao.tallenna(lista);
        }

        public void paivita(Maksuhuomautus huom)
        {
            genDao.paivita(huom);
        }

        /// <summary>
        /// Whatever GeneerinenDAO returns for an id is passed on unchanged.
        /// </summary>
        public Maksuhuomautus annaIdlla(int id)
        {
            return genDao.annaIdlla(id);
        }

        public List<Maksuhuomautus> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public List<Maksuhuomautus> haeUudemmat(DateTime timestamp)
        {
            return genDao.haeUudemmat(timestamp);
        }
    }
}
