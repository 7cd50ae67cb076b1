/*
 * Local-database ISuorakorvausRiviDAO for SuorakorvausRivi records. Saving, updating, listing,
 * lookup by id and haeUudemmat forward to a per-instance GeneerinenLokaaliDAO. The four search
 * methods instead open a TableGateway over suorakorvaus_rivit, pass a WHERE condition to FindWhere
 * and convert the resulting DataTable through AppUtilities.dataTableSuorakorvausRivilistaksi. Each
 * search condition includes Poistettu=0, so rows flagged as deleted are never returned by them.
 */
using System;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class SuorakorvausriviLokaaliDAO : ISuorakorvausRiviDAO
    {
        GeneerinenLokaaliDAO<SuorakorvausRivi> genDao = new GeneerinenLokaaliDAO<SuorakorvausRivi>();
        public Int32 tallenna(SuorakorvausRivi suorakorvausrivi)
        {
            return genDao.tallenna(suorakorvausrivi);
        }
        public void tallenna(List<SuorakorvausRivi> suorakorvausrivit)
        {
            genDao.tallenna(suorakorvausrivit);
        }
        public void paivita(SuorakorvausRivi suorakorvausrivi)
        {
            genDao.paivita(suorakorvausrivi);
        }
        public List<SuorakorvausRivi> annaKaikki()
        {
            return genDao.annaKaikki();
        }
        public SuorakorvausRivi annaSuorakorvausRivi(int id)
        {
            return genDao.annaIdlla(id);
        }
        public List<SuorakorvausRivi> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }
        /// <summary>
        /// Same query as haeTapahtumalla with tyyppi fixed to 1; for kaynti_id 42 the condition
        /// becomes "Tyyppi=1 and Tapahtuma_id=42 and Poistettu=0".
        /// </summary>
        public List<SuorakorvausRivi> haeKaynnilla(int kaynti_id)
        {
            TableGateway db = new TableGateway("suorakorvaus_rivit");
            System.Data.DataTable taulu = db.FindWhere("Tyyppi=1 and Tapahtuma_id=" + kaynti_id + " and Poistettu=0");
            List<SuorakorvausRivi> lista = new List<SuorakorvausRivi>();
            // A null table or one with no rows returns a new empty list, so these searches hand
            // callers an empty list in place of a null result from FindWhere.
            if (taulu == null) return lista;
            if (taulu.Rows.Count == 0) return lista;
            return AppUtilities.dataTableSuorakorvausRivilistaksi(taulu);
        }
        public List<SuorakorvausRivi> haeTapahtumalla(int tyyppi, int id)
        {
            TableGateway db = new TableGateway("suorakorvaus_rivit");
            System.Data.DataTable taulu = db.FindWhere("Tyyppi=" + tyyppi + " and Tapahtuma_id=" + id + " and Poistettu=0");
            List<SuorakorvausRivi> lista = new List<SuorakorvausRivi>();
            if (taulu == null) return lista;
            if (taulu.Rows.Count == 0) return lista;
            return AppUtilities.dataTableSuorakorvausRivilistaksi(taulu);
        }
        /// <summary>
        /// Selects the non-deleted rows whose Suorakorvaus_id is 0.
        /// </summary>
        public List<SuorakorvausRivi> annaOdottavat()
        {
            TableGateway db = new TableGateway("suorakorvaus_rivit");
            System.Data.DataTable taulu = db.FindWhere("Suorakorvaus_id = 0 and Poistettu = 0");
            List<SuorakorvausRivi> lista = new List<SuorakorvausRivi>();
            if (taulu == null) return lista;
            if (taulu.Rows.Count == 0) return lista;
            return AppUtilities.dataTableSuorakorvausRivilistaksi(taulu);
        }
        /// <summary>
        /// Selects the non-deleted rows whose Suorakorvaus_id equals id.
        /// </summary>
        public List<SuorakorvausRivi> annaSuorakorvauksenRivit(int id)
        {
            TableGateway db = new TableGateway("suorakorvaus_rivit");
            System.Data.DataTable taulu = db.FindWhere("Suorakorvaus_id = " + id + " and Poistettu = 0");
            List<SuorakorvausRivi> lista = new List<SuorakorvausRivi>();
            if (taulu == null) return lista;
            if (taulu.Rows.Count == 0) return lista;
            return AppUtilities.dataTableSuorakorvausRivilistaksi(taulu);
        }
    }
}
