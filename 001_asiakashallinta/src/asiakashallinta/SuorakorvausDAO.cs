/*
 * Provides save, bulk save, update, list-all and newer-than-timestamp access for Suorakorvaus
 * headers by forwarding each call unchanged to a GeneerinenDAO<Suorakorvaus> owned by the
 * instance. The SuorakorvausRivi lines in Rivit get no handling of their own in this class.
 */
using System;
using System.Collections.Generic;
using log4net;

namespace asiakashallinta
{
    public class SuorakorvausDAO : ISuorakorvausDAO
    {
        private GeneerinenDAO<Suorakorvaus> genDao = new GeneerinenDAO<Suorakorvaus>();

        private static readonly ILog log = LogManager.GetLogger(typeof(SuorakorvausDAO));

        public int tallenna(Suorakorvaus suorakorvaus)
        {
            return genDao.tallenna(suorakorvaus);
        }

        public void tallenna(List<Suorakorvaus> suorakorvaukset)
        {
            genDao.tallenna(suorakorvaukset);
        }

        public void paivita(Suorakorvaus suorakorvaus)
        {
            genDao.paivita(suorakorvaus);
        }

        public List<Suorakorvaus> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public List<Suorakorvaus> haeUudemmat(DateTime timestamp)
        {
            return genDao.haeUudemmat(timestamp);
        }
    }
}
