/*
 * Maps the payment reminder repository calls onto one generic local DAO. Every save, update,
 * lookup by id, fetch-all and changed-since call is passed unchanged to the
 * GeneerinenLokaaliDAO<Maksuhuomautus> field, and the results are returned as they come.
 */
using System;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class MaksuhuomautusLokaaliDAO : IMaksuhuomautusDAO
    {
        GeneerinenLokaaliDAO<Maksuhuomautus> genDao = new GeneerinenLokaaliDAO<Maksuhuomautus>();

        public int tallenna(Maksuhuomautus huom){
            return genDao.tallenna(huom);
        }

        public void tallenna(List<Maksuhuomautus> lista){
            genDao.tallenna(lista);
        }

        public void paivita(Maksuhuomautus huom){
            genDao.paivita(huom);
        }

        public Maksuhuomautus annaIdlla(int id){
            return genDao.annaIdlla(id);
        }

        public List<Maksuhuomautus> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public List<Maksuhuomautus> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }
    }
}
