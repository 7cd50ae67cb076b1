/*
 * Persists LahetteenToimenpide records through GeneerinenLokaaliDAO. It adds two operations that
 * work in memory over all records: listing a customer's procedures that sit on valid, non-deleted
 * referrals, and soft-deleting every procedure of one referral.
 */
using System;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class LahetteenToimenpideLokaaliDAO : ILahetteenToimenpideDAO
    {
        public int tallenna( LahetteenToimenpide ltpide )
        {
            return genDao.tallenna( ltpide );
        }

        public void tallenna( List<LahetteenToimenpide> lista )
        {
            genDao.tallenna( lista );
        }

        public void paivita( LahetteenToimenpide ltpide )
        {
            genDao.paivita( ltpide );
        }

        public List<LahetteenToimenpide> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public LahetteenToimenpide annaLahetteenToimenpide( int id )
        {
            return genDao.annaIdlla( id );
        }

        public List<LahetteenToimenpide> haeUudemmat( DateTime timestamp_in )
        {
            return genDao.haeUudemmat( timestamp_in );
        }

        public List<LahetteenToimenpide> annaAsiakkaanLahetteenToimenpiteet(int asiakas_id)
        {
            // The customer's referrals come from ServiceFactory, which returns only rows with
            // Poistettu=0 when it is backed by ReferralService2.
            IReferralService ldao = ServiceFactory.GetReferralService();
            List<LahetteenToimenpide> ltpiteet = annaKaikki();
            List<LahetteenToimenpide> asiakkaan_ltpiteet = new List<LahetteenToimenpide>();

            List<Lahete> asiakkaan_lahetteet = new List<Lahete>(ldao.haeAsiakkaanLahetteet(asiakas_id));

            foreach (LahetteenToimenpide ltpide in ltpiteet)
            {
                foreach (Lahete lahete in asiakkaan_lahetteet)
                {
                    // tarkistetaan onko voimassa
                    DateTime loppu = new DateTime(lahete.Paivamaara.Year, lahete.Paivamaara.Month, lahete.Paivamaara.Day);
                    loppu = loppu.AddMonths(Settings.Voimassaolo);

                    if (loppu.CompareTo(DateTime.Now) >= 0)
                    {

                        // The procedure must belong to this referral, and neither the procedure
                        // nor the referral may be marked deleted.
                        if (ltpide.Lahete_id == lahete.Lahete_id && ltpide.Poistettu == 0 && lahete.Poistettu == 0)
                        {
                            asiakkaan_ltpiteet.Add(ltpide);
                        }
                    }
                }
            }

            return asiakkaan_ltpiteet;
        }

        public void poistaKaikkiAnnetunLahetteenToimenpiteet( int lahete_id )
        {
            foreach ( LahetteenToimenpide ltpide in annaKaikki() )
            {
                if ( ltpide.Lahete_id == lahete_id )
                {
                    // This is a soft delete. Each matching procedure is saved on its own,
                    // including ones already marked deleted.
                    ltpide.Poistettu = 1;
                    paivita( ltpide );
                }
            }
        }

        // Atribuutit

        GeneerinenLokaaliDAO<LahetteenToimenpide> genDao = new GeneerinenLokaaliDAO<LahetteenToimenpide>();   
    }
}
