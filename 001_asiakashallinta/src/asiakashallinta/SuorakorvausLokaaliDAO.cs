/*
 * Gives the direct compensation repository its local storage by passing each save, update, id
 * lookup, fetch-all and changed-since call straight to one GeneerinenLokaaliDAO<Suorakorvaus>
 * field; the method names differ from the generic DAO's, but no logic is added.
 */
using System;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class SuorakorvausLokaaliDAO : ISuorakorvausDAO
    {
        GeneerinenLokaaliDAO<Suorakorvaus> genDao = new GeneerinenLokaaliDAO<Suorakorvaus>();

        public int tallenna(Suorakorvaus suorakorvaus){
            return genDao.tallenna(suorakorvaus);
        }

        public void tallenna(List<Suorakorvaus> suorakorvaust){
            genDao.tallenna(suorakorvaust);
        }

        public void paivita(Suorakorvaus suorakorvaus){
            genDao.paivita(suorakorvaus);
        }

        public List<Suorakorvaus> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public Suorakorvaus annaSuorakorvaus(int id)
        {
            return genDao.annaIdlla(id);
        }

        public List<Suorakorvaus> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }
    }
}
