/*
 * Stores and reads Arvio records: most methods pass straight through to one generic local DAO,
 * while haeAsiakkaanArviot queries the arviot table itself and builds an Arvio from each returned
 * row.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class ArvioService : EvaluationDao
    {
        #region Dao-dependency
        /// <summary>
        /// One DAO instance per service object, shared by every delegating method.
        /// </summary>
        private GeneerinenLokaaliDAO<Arvio> genDao = new GeneerinenLokaaliDAO<Arvio>();
        #endregion
        #region Dao methods
        public int tallenna(Arvio arvio)
        {
            return genDao.tallenna(arvio);
        }
        
        public void tallenna(List<Arvio> arviot)
        {
            genDao.tallenna(arviot);
        }
        
        public void paivita(Arvio arvio)
        {
            genDao.paivita(arvio);
        }

        public List<Arvio> annaKaikki()
        {
            return genDao.annaKaikki();
        }
        
        public List<Arvio> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }
        
        public List<Arvio> haeAsiakkaanArviot(int asiakas_id)
        {
            TableGateway dh = new TableGateway("arviot");
            // For asiakas_id 5 the filter is "Asiakas_id=5 and Poistettu=0", so rows whose
            // Poistettu is not 0 are left out.
            DataTable taulu = dh.FindWhere("Asiakas_id=" + asiakas_id + " and Poistettu=0");
            List<Arvio> arviot = new List<Arvio>();
            // A null table gives callers an empty list, not null.
            if (taulu == null) return arviot;
            foreach (DataRow rivi in taulu.Rows)
            {
                arviot.Add(new Arvio(rivi));
            }
            return arviot;
        }
        #endregion
    }
}
