/*
 * Passes save, update and read calls for LahetteenToimenpide objects to one GeneerinenDAO. It adds
 * two in-memory operations over the full table. One lists a customer's live operations on
 * still-valid referrals. The other marks every operation of a referral with Poistettu 1, one
 * update at a time.
 */
using System;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class LahetteenToimenpideDAO : ILahetteenToimenpideDAO
    {
        private GeneerinenDAO<LahetteenToimenpide> genDao = new GeneerinenDAO<LahetteenToimenpide>();

        public int tallenna(LahetteenToimenpide ltpide)
        {
            return genDao.tallenna(ltpide);
        }

        public void tallenna(List<LahetteenToimenpide> lista)
        {
            genDao.tallenna(lista);
        }

        public void paivita(LahetteenToimenpide ltpide)
        {
            genDao.paivita(ltpide);
        }

        public List<LahetteenToimenpide> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public LahetteenToimenpide annaLahetteenToimenpide(int id)
        {
            return genDao.annaIdlla(id);
        }

        public List<LahetteenToimenpide> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }

        /*
         * Hakee asiakkaan lähetteiden toimenpiteet, joita ei ole poistettu
         */
        public List<LahetteenToimenpide> annaAsiakkaanLahetteenToimenpiteet(int asiakas_id)
        {
            IReferralService lahDAO = ServiceFactory.GetReferralService();
            List<LahetteenToimenpide> kaikki = annaKaikki();
            List<LahetteenToimenpide> tulos = new List<LahetteenToimenpide>();
            // haeAsiakkaanLahetteet returns only referrals with Poistettu 0, so the
            // lahete.Poistettu test below repeats that check.
            List<Lahete> lahetteet = new List<Lahete>(lahDAO.haeAsiakkaanLahetteet(asiakas_id));

            // Every operation is tested against every referral, so the cost is the table size
            // times the referral count.
            foreach (LahetteenToimenpide ltp in kaikki)
            {
                foreach (Lahete lahete in lahetteet)
                {
                    // The time of day is dropped, so the test compares whole days against now: a
                    // referral is valid until its date plus Settings.Voimassaolo months.
                    DateTime voimassa = new DateTime(lahete.Paivamaara.Year, lahete.Paivamaara.Month, lahete.Paivamaara.Day);
                    // With Voimassaolo 6, a referral dated the 10th counts until 00:00 on the 10th
                    // six months later; AddMonths clamps a day past the month's end to its last
                    // day.
                    voimassa = voimassa.AddMonths(Settings.Voimassaolo);
                    if (voimassa.CompareTo(DateTime.Now) >= 0 && ltp.Lahete_id == lahete.Lahete_id
                        && ltp.Poistettu == 0 && lahete.Poistettu == 0)
                    {
                        tulos.Add(ltp);
                    }
                }
            }
            return tulos;
        }

        public void poistaKaikkiAnnetunLahetteenToimenpiteet(int lahete_id)
        {
            // Soft deletion: matching rows stay in the table with Poistettu 1, each written by its
            // own paivita call, and a referral with no operations changes nothing.
            foreach (LahetteenToimenpide ltp in annaKaikki())
            {
                if (ltp.Lahete_id == lahete_id)
                {
                    ltp.Poistettu = 1;
                    paivita(ltp);
                }
            }
        }
    }
}
