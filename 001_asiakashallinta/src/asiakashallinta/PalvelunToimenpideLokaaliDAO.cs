/*
 * Stores and reads actions done within services. Basic save, update, id lookup and bulk reads go
 * through a shared generic DAO. Two lookups find the actions of a visit, either directly through
 * Kaynti_id or through an additional service tied to that visit with Tapahtuma_tyyppi 1. One
 * lookup does this in memory across all visits of a customer, the other in SQL for a single visit.
 */
using System;
using System.Data;
using System.Collections.Generic;

namespace asiakashallinta
{
    public class PalvelunToimenpideLokaaliDAO : IPalvelunToimenpideDAO
    {
        GeneerinenLokaaliDAO<PalvelunToimenpide> genDao = new GeneerinenLokaaliDAO<PalvelunToimenpide>();

        public int tallenna(PalvelunToimenpide ltpide){
            return genDao.tallenna(ltpide);
        }

        public void tallenna(List<PalvelunToimenpide> lista){
            genDao.tallenna(lista);
        }

        public void paivita(PalvelunToimenpide ltpide){
            genDao.paivita(ltpide);
        }

        /// <summary>
        /// Follows the action's LahetteenToimenpide_id through a new LahetteenToimenpideLokaaliDAO
        /// and returns whatever that lookup gives.
        /// </summary>
        public LahetteenToimenpide annaLahetteenToimenpidePalvelunToimenpiteenPerusteella(PalvelunToimenpide pTpide){
            LahetteenToimenpideLokaaliDAO ltDao = new LahetteenToimenpideLokaaliDAO();
            return ltDao.annaLahetteenToimenpide(pTpide.LahetteenToimenpide_id); 
        }

        public List<PalvelunToimenpide> annaKaikki()
        {
            return genDao.annaKaikki();
        }

        public PalvelunToimenpide annaPalvelunToimenpide(int id){
            return genDao.annaIdlla(id);
        }

        public List<PalvelunToimenpide> haeUudemmat(DateTime timestamp_in)
        {
            return genDao.haeUudemmat(timestamp_in);
        }


        /// <summary>
        /// Hakee ID:tä vastaavan asiakkaan lisäpalveluiden suoritetut toimenpiteet
        /// </summary>
        /// <param name="asiakas_id"></param>
        /// <returns></returns>
        public List<PalvelunToimenpide> annaAsiakkaanPalvelunToimenpiteet(int asiakas_id)
        {
            // The customer's visits, all additional services and all actions are loaded into
            // memory first and then matched in nested loops, so the work grows with visits times
            // services times actions.
            List<Kaynti> asiakkaanKaynnit = new List<Kaynti>(ServiceFactory.annaKayntiDAO().haeAsiakkaalla(asiakas_id));
            List<Lisapalvelu> lisapalvelut = new List<Lisapalvelu>(ServiceFactory.annaLisapalveluDAO().annaKaikki());
            List<PalvelunToimenpide> palvelunToimenpiteet = new List<PalvelunToimenpide>(annaKaikki());

            List<PalvelunToimenpide> asiakkaanToimenpiteetHistoria = new List<PalvelunToimenpide>();

            //Haetaan ensin käynnin lisäpalvelut toimenpiteineen
            foreach (Kaynti k in asiakkaanKaynnit){
                foreach (Lisapalvelu lp in lisapalvelut){
                    // A service counts only when it is linked to this visit, has Tapahtuma_tyyppi
                    // 1 and is not removed. For visit 5 and a service 12 with Tapahtuma_id 5,
                    // every non-removed action with Lisapalvelu_id 12 is taken.
                    if (lp.Tapahtuma_id != 0 && lp.Tapahtuma_id == k.Kaynti_id && lp.Tapahtuma_tyyppi == 1 && lp.Poistettu != 1){
                        foreach (PalvelunToimenpide tpide in palvelunToimenpiteet){
                            if (tpide.Lisapalvelu_id == lp.Lisapalvelu_id && tpide.Poistettu == 0){
                                asiakkaanToimenpiteetHistoria.Add(tpide);
                            }
                        }
                    }
                }
                //Haetaan nyt käyntiin suoraan liitetyt toimenpiteet
                foreach (PalvelunToimenpide tpide in palvelunToimenpiteet){
                    // Contains stops an action already found through a service from being added
                    // again when it also carries this Kaynti_id; the result stays grouped by visit
                    // in the order the visits came.
                    if (tpide.Kaynti_id == k.Kaynti_id && tpide.Poistettu == 0 && !asiakkaanToimenpiteetHistoria.Contains(tpide)){
                        asiakkaanToimenpiteetHistoria.Add(tpide);
                    }
                }
            }

            return asiakkaanToimenpiteetHistoria;
        }

        /// <summary>
        /// Palauttaa listan käyntiä vastaavia palvelun toimenpiteitä 
        /// </summary>
        /// <param name="kaynti_id"></param>
        /// <returns></returns>
        public List<PalvelunToimenpide> annaKaynninPalvelunToimenpiteet(int kaynti_id)
        {
            TableGateway tlokaali = new TableGateway("palvelun_toimenpiteet");
            // Makes the same selection for one visit in a single query: non-removed actions with
            // this Kaynti_id, or ones belonging to a non-removed type 1 service whose Tapahtuma_id
            // is this visit.
            string haku = "Poistettu != 1 and (Kaynti_id = " + kaynti_id + " or Lisapalvelu_id in (select lp.Lisapalvelu_id from lisapalvelut as lp where lp.Poistettu != 1 and lp.Tapahtuma_tyyppi = 1 and lp.Tapahtuma_id = " + kaynti_id + "))";
            DataTable haetut = tlokaali.FindWhere(haku);

            List<PalvelunToimenpide> kaynninToimenpiteet = new List<PalvelunToimenpide>();
            if (haetut == null)
            {
                return kaynninToimenpiteet;
            }
            else if (haetut.Rows.Count == 0)
            {
                return kaynninToimenpiteet;
            }

            return AppUtilities.dataTablePalvelunTomenpidelistaksi(haetut);
        }
    }
}
